' A Windows Forms window that restores saved settings (address, keyword, count) from an INI file
' on load, passes them to CRank.GetRank when Button1 is clicked, and shows the returned DataSet in
' a grid. SetInfo both reads and writes the same INI path, so a save is picked up on the next
' start. The grid's table style is built only on the first lookup, guarded by a flag; later
' lookups only rebind data. Entering an Address cell opens its text in Internet Explorer through
' COM.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports System.Web

Public Class Form1
    <STAThread()> Public Shared Sub Main()
        System.Windows.Forms.Application.Run(New Form1)
    End Sub

    ''' <summary>
    ''' Shared by Form1_Load and BSAVE_Click, so the file that is read is the same one that is
    ''' written.
    ''' </summary>
    Private Shared INI_FILE As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\RankReport\rankreport.ini"

    ''' <summary>
    ''' Set to True by the first Button1 click so the table style for rank.tblname is added to
    ''' TableStyles only once.
    ''' </summary>
    Private datagrid_user_changed As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        addlink()

        Dim xstat As Boolean
        Dim sinfo As New SetInfo()
        xstat = sinfo.GetFrom(INI_FILE)
        ' When GetFrom returns False, the text boxes keep their designer values and a first-visit
        ' greeting is shown instead.
        If xstat = True Then
            Me.TADDR.Text = sinfo.xUrl
            Me.TKEY.Text = sinfo.xKey
            Me.TMNUM.Text = sinfo.xMnum
            Me.LMESS.Text = "こんにちは！アクセスキーパーです。あなたのサイトが指定されたキーワードで何番目に表示されるか、お答えいたします！"
        Else
            Me.LMESS.Text = "はじめまして！アクセスキーパーです。あなたのサイトが指定されたキーワードで何番目に表示されるか、お答えいたします！"
        End If

        ' Stays hidden until Button1_Click binds data to it.
        Me.DataGrid1.Visible = False

    End Sub
    ''' <summary>
    ''' The new text is three characters long, so the added link spans the whole label; its LinkData
    ''' is what LinkLabel1_LinkClicked_1 opens.
    ''' </summary>
    Public Sub addlink()
        Me.LinkLabel1.Links(0).Visited = True
        Me.LinkLabel1.Text = "ヘルプ"

        Me.LinkLabel1.Links.Add(0, 3, "http://help.example/")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim rank As New CRank
        rank.xUrl = TADDR.Text
        rank.xKey = TKEY.Text
        Dim mn As Integer
        Try
            ' CInt throws on text such as "abc", which shows the message and skips the lookup; a
            ' value like "12.7" is rounded to 13.
            mn = CInt(TMNUM.Text)
        Catch ex As Exception
            Me.LMESS.Text = "調査数には数値を記入して下さい。"
            Exit Sub
        End Try
        ' Zero and negative counts are rejected before maxNum is set.
        If mn <= 0 Then
            Me.LMESS.Text = "調査数には1以上の整数値を記入して下さい。"
            Exit Sub
        End If
        rank.maxNum = mn
        Dim ds As DataSet = rank.GetRank(Me)
        If datagrid_user_changed = False Then
            'テーブルスタイルを作るのは初回走行のみ
            Me.datagrid_user_changed = True
            Me.DataGrid1.RowHeaderWidth = 10
            Dim ts As New DataGridTableStyle()
            Dim cstyle As DataGridTextBoxColumn
            ' The style applies only when MappingName equals the table name later passed to
            ' SetDataBinding.
            ts.MappingName = rank.tblname
            ts.AlternatingBackColor = Color.SkyBlue
            Me.DataGrid1.TableStyles.Add(ts)
            cstyle = New DataGridTextBoxColumn()
            cstyle.MappingName = "Mark"
            cstyle.HeaderText = "対象"
            cstyle.Width = 52
            ts.GridColumnStyles.Add(cstyle)
            cstyle = New DataGridTextBoxColumn()
            cstyle.MappingName = "No."
            cstyle.HeaderText = "順位"
            cstyle.Width = 40
            cstyle.Alignment = HorizontalAlignment.Right
            ts.GridColumnStyles.Add(cstyle)
            cstyle = New DataGridTextBoxColumn()
            cstyle.MappingName = "Name"
            cstyle.HeaderText = "タイトル"
            cstyle.Width = 240
            ts.GridColumnStyles.Add(cstyle)
            cstyle = New DataGridTextBoxColumn()
            cstyle.MappingName = "Address"
            cstyle.HeaderText = "IPアドレス　（クリックするとページを開きます。）"
            cstyle.Width = 350
            cstyle.ReadOnly = True
            ts.GridColumnStyles.Add(cstyle)

            Dim tb As DataGridTextBox
            ' cstyle now holds the Address column, so only that column's edit box gets the Enter
            ' handler.
            tb = CType(cstyle.TextBox, DataGridTextBox)
            AddHandler tb.Enter, AddressOf AddressCell_Enter

        End If
        Dim wd As Integer = 718
        Dim ht As Integer = 450
        Me.DataGrid1.Size = New Size(wd, ht)
        ' For a 718x450 grid the client area becomes 741x570, leaving space for the other
        ' controls.
        Me.ClientSize = New Size(wd + 23, ht + 120)
        Me.DataGrid1.SetDataBinding(ds, rank.tblname)
        Me.DataGrid1.Visible = True

    End Sub
    Private Sub AddressCell_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tb As System.Windows.Forms.DataGridTextBox
        tb = CType(sender, System.Windows.Forms.DataGridTextBox)
        'IE起動
        Dim ie As New SHDocVw.InternetExplorerClass
        ie.Visible = True
        ie.Navigate(tb.Text)
        ' Only the .NET reference is released; the browser window stays open.
        System.Runtime.InteropServices.Marshal.ReleaseComObject(ie)
    End Sub
    Private Sub BSAVE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BSAVE.Click
        Dim xobj As New SetInfo()
        xobj.xUrl = Me.TADDR.Text
        xobj.xKey = Me.TKEY.Text
        xobj.xMnum = Me.TMNUM.Text
        xobj.SaveAs(INI_FILE)
        Me.LMESS.Text = "設定内容を保存しました。次回プログラムを起動した時に現在の設定内容がセットされます。"

    End Sub

    Private Sub BEND_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BEND.Click
        Close()
    End Sub

    Private Sub BHELP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim ie As New SHDocVw.InternetExplorerClass
        ie.Visible = True
        ie.Navigate("index.htm")

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
    End Sub

    Private Sub LinkLabel1_LinkClicked_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        ' Determine which link was clicked within the LinkLabel.
        Me.LinkLabel1.Links(LinkLabel1.Links.IndexOf(e.Link)).Visited = True

        ' Open the link based on the value of the
        ' LinkData property of the Link object.
        Dim target As String = CType(e.Link.LinkData, String)

        ' LinkData is a URL, so Process.Start opens it in the default handler.
        System.Diagnostics.Process.Start(target)
    End Sub
End Class
