Partial Class Form1
    Inherits System.Windows.Forms.Form

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents TADDR As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents BSAVE As System.Windows.Forms.Button
    Friend WithEvents LMESS As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BEND As System.Windows.Forms.Button
    Friend WithEvents TKEY As System.Windows.Forms.TextBox
    Friend WithEvents TMNUM As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel

    ''' <summary>
    ''' Clean up any resources being used.
    ''' </summary>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    #Region " Windows Form Designer generated code "

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.TADDR = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TKEY = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.TMNUM = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DataGrid1 = New System.Windows.Forms.DataGrid
        Me.BSAVE = New System.Windows.Forms.Button
        Me.LMESS = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.BEND = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(621, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(99, 60)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'TADDR
        '
        Me.TADDR.Location = New System.Drawing.Point(18, 18)
        Me.TADDR.Name = "TADDR"
        Me.TADDR.Size = New System.Drawing.Size(267, 19)
        Me.TADDR.TabIndex = 1
        Me.TADDR.Text = "http://www.google.com/webhp?hl=ja"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "調査IPアドレス"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(3, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 14)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "調査キーワード"
        '
        'TKEY
        '
        Me.TKEY.Location = New System.Drawing.Point(18, 60)
        Me.TKEY.Name = "TKEY"
        Me.TKEY.Size = New System.Drawing.Size(195, 19)
        Me.TKEY.TabIndex = 4
        Me.TKEY.Text = "検索"
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.ForeColor = System.Drawing.SystemColors.Highlight
        Me.Button1.Location = New System.Drawing.Point(312, 78)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(186, 33)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "調査開始！"
        '
        'TMNUM
        '
        Me.TMNUM.Location = New System.Drawing.Point(108, 90)
        Me.TMNUM.Name = "TMNUM"
        Me.TMNUM.Size = New System.Drawing.Size(27, 19)
        Me.TMNUM.TabIndex = 7
        Me.TMNUM.Text = "10"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(57, 93)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 18)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "調査数"
        '
        'DataGrid1
        '
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(8, 114)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(718, 3)
        Me.DataGrid1.TabIndex = 8
        '
        'BSAVE
        '
        Me.BSAVE.Location = New System.Drawing.Point(219, 87)
        Me.BSAVE.Name = "BSAVE"
        Me.BSAVE.Size = New System.Drawing.Size(66, 23)
        Me.BSAVE.TabIndex = 11
        Me.BSAVE.Text = "設定保存"
        '
        'LMESS
        '
        Me.LMESS.Location = New System.Drawing.Point(300, 18)
        Me.LMESS.Name = "LMESS"
        Me.LMESS.Size = New System.Drawing.Size(309, 54)
        Me.LMESS.TabIndex = 12
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(294, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(320, 72)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "メッセージ"
        '
        'BEND
        '
        Me.BEND.Location = New System.Drawing.Point(642, 78)
        Me.BEND.Name = "BEND"
        Me.BEND.Size = New System.Drawing.Size(80, 27)
        Me.BEND.TabIndex = 15
        Me.BEND.Text = "終了する"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(141, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 15)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "x１００位まで"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(363, 42)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(198, 15)
        Me.ProgressBar1.TabIndex = 18
        Me.ProgressBar1.Visible = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(594, 90)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(42, 15)
        Me.LinkLabel1.TabIndex = 19
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "ヘルプ"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 12)
        Me.ClientSize = New System.Drawing.Size(733, 117)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.BEND)
        Me.Controls.Add(Me.LMESS)
        Me.Controls.Add(Me.BSAVE)
        Me.Controls.Add(Me.DataGrid1)
        Me.Controls.Add(Me.TMNUM)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TKEY)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TADDR)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "アクセスキーパー・検索エンジンランキングレポート"
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    #End Region

End Class
