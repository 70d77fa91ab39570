''' <summary>
''' Stores four setting strings and saves or loads them as a Shift-JIS text file: SaveAs writes a
''' fixed comment line and then one "Prefix:value" line per field, and GetFrom reads such a file
''' back by matching each line's prefix. The same source also defines typed lists and descriptors
''' for search sites and keywords. CRank downloads up to maxNum result pages for xKey, parses each
''' entry into a row of a DataSet, and marks the rows whose address lies under the folder of xUrl.
''' While it runs, it can show progress on an optional form.
''' </summary>
Public Class SetInfo
    Inherits System.ComponentModel.Component

    ''' <summary>
    ''' SaveAs writes these public fields and GetFrom fills them. A field whose prefix is missing
    ''' from the file keeps its previous value.
    ''' </summary>
    Public xUrl As String
    Public xKey As String
    Public xMnum As String
    Public xDnum As String

#Region " Component Designer generated code "

    ''' <summary>
    ''' Adding the component to the container means that disposing the container also disposes this
    ''' component.
    ''' </summary>
    Public Sub New(ByVal Container As System.ComponentModel.IContainer)
        MyClass.New()

        'Windows.Forms クラス コンポーネント デザイナーでサポートされるように必要です
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()

        'この呼び出しは、コンポーネント デザイナーで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。

    End Sub

    'コンポーネントは、dispose をオーバーライドしてコンポーネント リストをクリーンアップします。
    Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows.Forms コンポーネント デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'この手順は、コンポーネント デザイナーで必要です。
    'コンポーネント デザイナーを使って変更してください。
    '
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region


    ''' <summary>
    ''' Creates or overwrites fname and writes five lines. A field that is Nothing is written as the
    ''' bare prefix, because &amp; treats Nothing as an empty string.
    ''' </summary>
    Public Sub SaveAs(ByVal fname As String)
        Dim fs As System.IO.FileStream
        fs = System.IO.File.Create(fname)
        Dim sw As System.IO.StreamWriter
        sw = New System.IO.StreamWriter(fs, System.Text.Encoding.GetEncoding("shift-jis"))
        sw.WriteLine("Comm:このファイルは変更しないで下さい。")
        sw.WriteLine("Url:" & xUrl)
        sw.WriteLine("Key:" & xKey)
        sw.WriteLine("Mnum:" & xMnum)
        sw.WriteLine("Dnum:" & xDnum)
        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Returns False without reading if fname is empty (after showing a message), or if opening or
    ''' reading throws. Otherwise it parses every line and returns True. A line counts only if its
    ''' prefix sits at position 1. Other lines, such as the comment line, are skipped. If a prefix
    ''' appears more than once, the later line wins.
    ''' </summary>
    Public Function GetFrom(ByVal fname As String) As Boolean
        If fname = "" Then
            MessageBox.Show("入力ファイル指定無し。")
            Return False
        End If
        Try
            Dim sr As System.IO.StreamReader
            sr = New System.IO.StreamReader(fname, System.Text.Encoding.GetEncoding("shift-jis"))
            Dim line As String = sr.ReadLine()
            Do While Not line Is Nothing
                ' Each Mid offset is the prefix length plus one: "Url:" has 4 characters, so
                ' Mid(line, 5).
                If InStr(line, "Url:") = 1 Then
                    xUrl = Mid(line, 5)
                ElseIf InStr(line, "Key:") = 1 Then
                    xKey = Mid(line, 5)
                ElseIf InStr(line, "Mnum:") = 1 Then
                    xMnum = Mid(line, 6)
                ElseIf InStr(line, "Dnum:") = 1 Then
                    xDnum = Mid(line, 6)
                End If
                line = sr.ReadLine()
            Loop
            sr.Close()
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
End Class

''' <summary>
''' Typed list of RankSite built on CollectionBase. The three overrides reject any other object,
''' including Nothing (which fails TypeOf), with an ArgumentException before it is stored.
''' </summary>
Public Class RankSiteColloction
    Inherits CollectionBase
    Default Public Property Item(ByVal intIndex As Integer) As RankSite
        Get
            Return CType(List(intIndex), RankSite)
        End Get
        Set(ByVal Value As RankSite)
            List(intIndex) = Value
        End Set
    End Property
    Public Sub Add(ByVal objRankSite As RankSite)
        List.Add(objRankSite)
    End Sub
    Public Sub Insert(ByVal intIndex As Integer, ByVal objRankSite As RankSite)
        List.Insert(intIndex, objRankSite)
    End Sub
    Public Sub Remove(ByVal objRankSite As RankSite)
        List.Remove(objRankSite)
    End Sub
    Public Sub CopyTo(ByVal objArray As RankSite(), ByVal intIndex As Integer)
        List.CopyTo(objArray, intIndex)
    End Sub

    ''' <summary>
    ''' CollectionBase calls this before Add and Insert store a value, so an object of the wrong
    ''' type never reaches the inner list.
    ''' </summary>
    Protected Overrides Sub OnInsert(ByVal intIndex As Integer, ByVal objValue As Object)
        If Not TypeOf (objValue) Is RankSite Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
    Protected Overrides Sub OnSet(ByVal intIndex As Integer, ByVal objOldValue As Object, _
   ByVal objNewValue As Object)
        If Not TypeOf (objNewValue) Is RankSite Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
    Protected Overrides Sub OnValidate(ByVal objValue As Object)
        If Not TypeOf (objValue) Is RankSite Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
End Class
''' <summary>
''' Describes one search site: its type, a character-code tag, a display name and a query address.
''' </summary>
Public Class RankSite

    Private _type As RankSite.Types
    Private _code As RankSite.Codes
    Private _name As String
    Private _adr As String

    Public Property Type() As RankSite.Types
        Get
            Return _type
        End Get
        Set(ByVal Value As RankSite.Types)
            _type = Value
        End Set
    End Property

    Public Property Code() As RankSite.Codes
        Get
            Return _code
        End Get
        Set(ByVal Value As RankSite.Codes)
            _code = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter builds the address from pnum alone. Page 1 gets the base query. For a higher
    ''' page, the start offset is (pnum - 1) followed by "00", so pnum = 3 gives start=200, which
    ''' matches the 100 results requested per page. The setter only stores the value in _adr.
    ''' </summary>
    Default Public Property Adr(ByVal pnum As Integer) As String
        Get
            If pnum = 1 Then
                Return "http://www.google.com/search?num=100&hl=ja&ie=UTF-8&oe=UTF-8&q="
            End If
            pnum = pnum - 1
            Return "http://www.google.com/search?num=100&hl=ja&ie=UTF-8&oe=UTF-8&start=" & CStr(pnum) & "00&q="

        End Get
        Set(ByVal Value As String)
            _adr = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Enum Types
        google
        infoseek
        goo
        excite
        FreshEye
        test
    End Enum

    Public Enum Codes
        SJIS
        EUC
        NONE
    End Enum

    ''' <summary>
    ''' Leaves every field at its default: Type and Code take their zero members (google and SJIS),
    ''' and Name is Nothing.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fills in the name, address and code for the chosen type. A type with no branch here, such as
    ''' test, throws.
    ''' </summary>
    Public Sub New(ByRef atype As RankSite.Types)
        _type = atype
        If _type = Types.google Then
            _name = "Google"
            _adr = "http://www.google.com/search?num=100&hl=ja&ie=UTF-8&oe=UTF-8&q="
            _code = Codes.NONE
        ElseIf _type = Types.excite Then
            _name = "Excite"
            _adr = "http://www.excite.co.jp/search.gw?c=japan&lk2=excite_jp&s="
            _code = Codes.EUC
        ElseIf _type = Types.FreshEye Then
            _name = "FreshEye"
            _adr = "http://search.fresheye.com/?kw="
            _code = Codes.EUC
        ElseIf _type = Types.goo Then
            _name = "Goo"
            _adr = "http://search.goo.ne.jp/web.jsp?MT="
            _code = Codes.EUC
        ElseIf _type = Types.infoseek Then
            _name = "InfoSeek"
            _adr = "http://www.infoseek.co.jp/OTitles?sv=JP&lk=noframes&rt=JG&col=OW&qt="
            _code = Codes.EUC
        Else
            Throw New Exception("検索サイトが認識されていません。（未サポートです。）")
        End If
    End Sub
End Class

''' <summary>
''' The same typed-list pattern as RankSiteColloction, applied to KeyWord.
''' </summary>
Public Class KeyWordColloction
    Inherits CollectionBase
    Default Public Property Item(ByVal intIndex As Integer) As KeyWord
        Get
            Return CType(List(intIndex), KeyWord)
        End Get
        Set(ByVal Value As KeyWord)
            List(intIndex) = Value
        End Set
    End Property
    Public Sub Add(ByVal objKeyWord As KeyWord)
        List.Add(objKeyWord)
    End Sub
    Public Sub Insert(ByVal intIndex As Integer, ByVal objKeyWord As KeyWord)
        List.Insert(intIndex, objKeyWord)
    End Sub
    Public Sub Remove(ByVal objKeyWord As KeyWord)
        List.Remove(objKeyWord)
    End Sub
    Public Sub CopyTo(ByVal objArray As KeyWord(), ByVal intIndex As Integer)
        List.CopyTo(objArray, intIndex)
    End Sub

    Protected Overrides Sub OnInsert(ByVal intIndex As Integer, ByVal objValue As Object)
        If Not TypeOf (objValue) Is KeyWord Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
    Protected Overrides Sub OnSet(ByVal intIndex As Integer, ByVal objOldValue As Object, _
   ByVal objNewValue As Object)
        If Not TypeOf (objNewValue) Is KeyWord Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
    Protected Overrides Sub OnValidate(ByVal objValue As Object)
        If Not TypeOf (objValue) Is KeyWord Then
            Throw New ArgumentException("型が無効です")
        End If
    End Sub
End Class
''' <summary>
''' Same layout as RankSite, except that Adr is a plain stored property and there is no test type.
''' Here google is tagged SJIS instead of NONE.
''' </summary>
Public Class KeyWord

    Private _type As KeyWord.Types
    Private _code As KeyWord.Codes
    Private _name As String
    Private _adr As String


    Public Property Type() As KeyWord.Types
        Get
            Return _type
        End Get
        Set(ByVal Value As KeyWord.Types)
            _type = Value
        End Set
    End Property

    Public Property Code() As KeyWord.Codes
        Get
            Return _code
        End Get
        Set(ByVal Value As KeyWord.Codes)
            _code = Value
        End Set
    End Property

    Public Property Adr() As String
        Get
            Return _adr
        End Get
        Set(ByVal Value As String)
            _adr = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Enum Types
        google
        infoseek
        goo
        excite
        FreshEye
    End Enum

    Public Enum Codes
        SJIS
        EUC
    End Enum

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Every enum member has a branch, so only a value cast from outside Types reaches the throwing
    ''' Else.
    ''' </summary>
    Public Sub New(ByRef atype As KeyWord.Types)
        _type = atype
        If _type = Types.google Then
            _name = "Google"
            _adr = "http://www.google.com/search?num=100&hl=ja&ie=UTF-8&oe=UTF-8&q="
            _code = Codes.SJIS
        ElseIf _type = Types.excite Then
            _name = "Excite"
            _adr = "http://www.excite.co.jp/search.gw?c=japan&lk2=excite_jp&s="
            _code = Codes.EUC
        ElseIf _type = Types.FreshEye Then
            _name = "FreshEye"
            _adr = "http://search.fresheye.com/?kw="
            _code = Codes.EUC
        ElseIf _type = Types.goo Then
            _name = "Goo"
            _adr = "http://search.goo.ne.jp/web.jsp?MT="
            _code = Codes.EUC
        ElseIf _type = Types.infoseek Then
            _name = "InfoSeek"
            _adr = "http://www.infoseek.co.jp/OTitles?sv=JP&lk=noframes&rt=JG&col=OW&qt="
            _code = Codes.EUC
        Else
            Throw New Exception("検索サイトが認識されていません。（未サポートです。）")
        End If
    End Sub
End Class

''' <summary>
''' Runs the ranking survey. GetRank prepares the optional form, _GetRank loops over pages, GetHtml
''' downloads each page, and getInfo turns it into table rows. These methods share the table,
''' SiteAddr and the found-rank state.
''' </summary>
Public Class CRank

    ''' <summary>
    ''' The optional progress form. When it is Nothing, every UI update is skipped.
    ''' </summary>
    Dim _me As RankReport.Form1
    Public xUrl As String
    Public xKey As String
    Public tblname As String = "result"
    ''' <summary>
    ''' maxNum is the number of result pages to fetch. dispNum is the number of results per page and
    ''' is used only in progress messages.
    ''' </summary>
    Public maxNum As Integer = 2
    Dim dispNum As Integer = 100
    Dim tblResult

    Dim ds As Data.DataSet
    Dim SiteAddr As String

    ''' <summary>
    ''' mypages holds the ranks at which the owner's site was found, and mypid counts how many
    ''' entries are valid. getInfo fills both, and _GetRank reads the first mypid entries.
    ''' </summary>
    Dim mypages(100) As Integer
    Dim mypid As Integer = 0

    ''' <summary>
    ''' Shows a start message and resets the progress bar to the range 0 to maxNum. _GetRank then
    ''' advances the bar once per page.
    ''' </summary>
    Public Function GetRank(ByRef ame As RankReport.Form1) As Data.DataSet
        _me = ame
        If Not _me Is Nothing Then
            _me.LMESS.Text = "調査開始！　暫くお待ちください。"
            _me.ProgressBar1.Minimum = 0
            _me.ProgressBar1.Maximum = maxNum
            _me.ProgressBar1.Value = 0
            _me.ProgressBar1.Visible = True
            _me.Update()
        End If
        Return _GetRank()
    End Function

    ''' <summary>
    ''' Runs the same survey without a form, clearing any form left over from an earlier call.
    ''' </summary>
    Public Function GetRank() As Data.DataSet
        _me = Nothing
        Return _GetRank()
    End Function

    ''' <summary>
    ''' xUrl and xKey must be set before the call. Each call builds a new table and DataSet and
    ''' resets mypid, so earlier results are replaced. n carries the running rank across pages
    ''' because getInfo takes it ByRef.
    ''' </summary>
    Public Function _GetRank() As Data.DataSet
        Dim n As Integer
        Dim Site As New RankSite(RankSite.Types.google)
        Dim xmess As String

        '保存用のテーブルを作る
        tblResult = New Data.DataTable(tblname)
        mypid = 0
        ds = New Data.DataSet
        ds.Tables.Add(tblResult)

        Dim col, colname, coladr, colMark
        ' "No." is unique and is the primary key. The rank that getInfo assigns only grows within
        ' one call, so row keys never collide.
        col = New Data.DataColumn("No.", System.Type.GetType("System.Int32"))
        col.Unique = True
        colMark = New Data.DataColumn("Mark", System.Type.GetType("System.String"))
        colname = New Data.DataColumn("Name", System.Type.GetType("System.String"))
        coladr = New Data.DataColumn("Address", System.Type.GetType("System.String"))
        tblResult.Columns.Add(col)
        tblResult.Columns.Add(colname)
        tblResult.Columns.Add(coladr)
        tblResult.Columns.Add(colMark)

        Dim cols(0) As Data.DataColumn
        cols(0) = col
        tblResult.PrimaryKey = cols

        n = 0
        If xUrl.LastIndexOf("/") > 7 Then
            SiteAddr = Left(xUrl, xUrl.LastIndexOf("/") + 1)
        Else
            SiteAddr = xUrl + "/"
        End If

        Dim lastPage As Boolean
        Dim xsstr As String
        ' Stops early when getInfo reports the last page. Otherwise the message reports k *
        ' dispNum ranks covered (200 after page 2), followed by the ranks found so far.
        For k As Integer = 1 To maxNum
            xsstr = GetHtml(xKey, Site, k)
            lastPage = getInfo(xsstr, n)
            If lastPage Then
                Exit For
            End If
            If Not _me Is Nothing Then
                _me.LMESS.Text = (k * dispNum).ToString + "位まで調査しました。"
                If mypid > 0 Then
                    With _me.LMESS
                        .Text &= " ("
                        For ai As Integer = 1 To mypid
                            If ai <> 1 Then
                                .Text &= ","
                            End If
                            .Text &= mypages(ai - 1).ToString
                        Next
                        .Text &= "位に発見！)"
                    End With
                End If
                _me.ProgressBar1.Minimum = 0
                _me.ProgressBar1.Maximum = maxNum
                _me.ProgressBar1.Value = k
                _me.ProgressBar1.Visible = True
                _me.Update()
            End If
        Next
        ' The summary uses n, the number of entries actually parsed, which can be less than maxNum
        ' * dispNum.
        If mypid > 0 Then
            xmess = "上位" + n.ToString + "位まで調査し、あなたのサイトは、"
            For ai As Integer = 1 To mypid
                If ai <> 1 Then
                    xmess &= "位、"
                End If
                xmess &= mypages(ai - 1).ToString
            Next
            xmess &= "位に見つかりました。" + vbCrLf + "※「対象」を押すと上に持ってくる事が出来ますよ。"
        Else
            xmess = "上位" + n.ToString + "位まで調査しましたが見つかりませんでした。"
        End If

        If Not _me Is Nothing Then
            _me.LMESS.Text = xmess
            _me.ProgressBar1.Visible = False
        End If
        ' AcceptChanges marks every added row as Unchanged, so the caller receives no pending
        ' changes.
        ds.AcceptChanges()
        Return ds
    End Function

    ''' <summary>
    ''' Builds the page address from engine.Adr(pnum) plus the search words, downloads it, and
    ''' returns the body URL-decoded. For google and goo the body is read with the StreamReader's
    ''' default decoding; every other type is read as EUC-JP.
    ''' </summary>
    Public Function GetHtml(ByRef str As String, ByRef engine As RankSite, ByRef pnum As Integer) As String
        Dim sstr As String = engine.Adr(pnum)
        Dim xstr As String

        ' Each space-separated word is URL-encoded on its own and appended to the page URL, the
        ' words joined by "+".
        Dim sep As String = ""
        ' Each word is URL-encoded on its own, so "a b" becomes "a+b". Two spaces give "a++b",
        ' because the empty word between them encodes to nothing.
        For Each ixstr As String In Split(str, " ")
            ixstr = System.Web.HttpUtility.UrlEncode(ixstr)
            sstr = sstr + sep + ixstr
            sep = "+"
        Next

        Dim myClient As New System.Net.WebClient()
        Dim strm As System.IO.Stream = myClient.OpenRead(sstr)
        Dim sr As System.IO.StreamReader
        If engine.Type = RankSite.Types.google Then
            sr = New System.IO.StreamReader(strm)
        ElseIf engine.Type = RankSite.Types.goo Then
            sr = New System.IO.StreamReader(strm)
        Else
            sr = New System.IO.StreamReader(strm, System.Text.Encoding.GetEncoding("euc-jp"))
        End If
        Try
            xstr = sr.ReadToEnd
        Finally
            sr.Close()
            myClient.Dispose()
        End Try
        ' Decoding the whole page turns percent-escapes inside links back into characters, so
        ' getInfo can compare addresses in plain form. UrlDecode also turns every "+" into a
        ' space.
        Return System.Web.HttpUtility.UrlDecode(xstr)
    End Function

    ''' <summary>
    ''' Appends astr as one line to a fixed file path using file number 1. The Visual Basic
    ''' WriteLine function writes the string enclosed in double quotes.
    ''' </summary>
    Public Sub savestr(ByVal astr As String)
        FileOpen(1, "c:\test.txt", OpenMode.Append)
        WriteLine(1, astr)
        FileClose(1)
    End Sub

    ''' <summary>
    ''' Parses one result page and adds one row per entry, numbering each row with count, which it
    ''' increments ByRef. It returns True to stop the survey when the page has no entry, or when
    ''' both fixed phrases tested at the end appear in it. Otherwise it returns False.
    ''' </summary>
    Public Function getInfo(ByVal aastr As String, ByRef count As Integer) As Boolean
        Dim tblRow As Data.DataRow
        Dim xPosi, tagEnd As Integer
        Dim hits As Integer = 0
        Dim astr As String = aastr
        xPosi = InStr(astr, "<p class=g>")
        Dim linkEnd As Integer
        Do While xPosi > 0
            hits = hits + 1
            count += 1
            ' 11 is the marker's length, so astr now starts just after the marker. The InStr at
            ' the bottom of the loop therefore finds the next entry.
            astr = Mid(astr, xPosi + 11)
            tagEnd = astr.IndexOf(">")
            linkEnd = astr.IndexOf("</a>")
            ' IndexOf is 0-based while Mid is 1-based. Starting at character 9 skips the 8
            ' characters of "<a href=", and a length of tagEnd - 8 ends just before the first ">".
            ' The name likewise runs from just after that ">" to just before "</a>".
            Dim url As String = Mid(astr, 9, tagEnd - 8)
            Dim name2 As String = Mid(astr, tagEnd + 2, linkEnd - tagEnd - 1)
            name2 = Replace(name2, "<b>", "")
            name2 = Replace(name2, "</b>", "")
            ' A title that begins with a font tag is treated as a file result. A label is chosen
            ' from the bracket tags, and the address is re-read up to the first ">". The ElseIf
            ' tests use InStr's position as a Boolean, so any nonzero position counts as found.
            If InStr(name2, "<font ") = 1 Then
                Dim filetype As String
                If InStr(name2, "[FLASH]") > 0 Then
                    filetype = "[FLASH]"
                ElseIf InStr(name2, "[PDF]") Then
                    filetype = "[PDF]"
                ElseIf InStr(name2, "[XLS]") Then
                    filetype = "[EXCEL]"
                ElseIf InStr(name2, "[DOC]") Then
                    filetype = "[WORD]"
                Else
                    filetype = "[???]"
                End If
                url = Mid(astr, InStr(astr, "<a href="))
                url = Mid(url, 9)
                name2 = Mid(url, InStr(url, ">") + 1)
                name2 = Mid(name2, 1, InStr(name2, "<") - 1)
                url = Mid(url, 1, InStr(url, ">") - 1)
                ' LastIndexOf is 0-based, so adding 2 starts just after the last slash. An address
                ' ending in /doc/a.pdf with the [PDF] label gives "[PDF] a.pdf".
                name2 = filetype + " " + Mid(url, url.LastIndexOf("/") + 2)
            End If

            tblRow = tblResult.NewRow()
            ' Only an address that starts with SiteAddr counts as the owner's site. Its rank goes
            ' to mypages, which grows as needed, and mypid is the number of ranks stored.
            If InStr(url, SiteAddr) = 1 Then
                ' On the first hit, ReDim Preserve shrinks the initial 101-element array to 1
                ' element. After that it grows by one element per hit.
                ReDim Preserve mypages(mypid)
                mypages(mypid) = count
                mypid += 1
                tblRow("Mark") = "◎"
            Else
                tblRow("Mark") = ""
            End If
            tblRow("No.") = count
            tblRow("Name") = name2
            tblRow("Address") = url
            tblResult.Rows.Add(tblRow)
            xPosi = InStr(astr, "<p class=g>")
        Loop
        If hits = 0 Then
            Return True
        Else
            If (InStr(aastr, "検索結果をすべて表示するには") > 0 And InStr(aastr, "最も的確な結果を表示するために、") > 0) Then
                Return True
            Else
                Return False
            End If
        End If
    End Function

End Class

''' <summary>
''' A rank source contract. GetRank returns the result DataSet, and GetHtml fetches one result page
''' for the given words, site and page number, with the same signatures that CRank exposes.
''' </summary>
Public Interface IRank

    Function GetRank() As DataSet
    Function GetHtml(ByRef str As String, ByRef engine As RankSite, ByRef pnum As Integer) As String
End Interface
