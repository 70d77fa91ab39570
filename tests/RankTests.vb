' Starts the search-engine stand-in on a page list written here, and points WebClient's proxy at it.
Public Class SearchEngineFixture
    Implements IDisposable

    ''' <summary>
    ''' Page list file, written once in New and deleted in Dispose.
    ''' </summary>
    Private ReadOnly list As String = IO.Path.GetTempFileName()
    Private ReadOnly server As Process

    Public Sub New()
        ' Of these five pages, りんご matches the first four by title or text and みかん matches only
        ' the last; the expected rows mark just the two addresses under /shop/.
        Dim pages As New List(Of String) From {
            "http://www.fruit.example.jp/ringo/" & vbTab & "りんご園" & vbTab & "産地直送",
            "http://www.site.example.jp/shop/ringo.html" & vbTab & "青森のりんご" & vbTab & "ふじ",
            "http://www.site.example.jp/about.html" & vbTab & "会社案内" & vbTab & "りんごの店です",
            "http://www.site.example.jp/shop/fuji/" & vbTab & "ふじ" & vbTab & "りんごの王様",
            "http://www.mikan.example.jp/" & vbTab & "みかん" & vbTab & "愛媛"}
        For i As Integer = 1 To 150
            ' All 150 filler pages match "page"; only number 120 gets an address under /shop/, so
            ' it is the one rank among them that belongs to the site.
            Dim host As String = If(i = 120, "www.site.example.jp/shop", "www.many.example.jp")
            pages.Add("http://" & host & "/" & i & ".html" & vbTab & "page " & i & vbTab & "")
        Next
        IO.File.WriteAllLines(list, pages)
        ' Port 0 lets the system pick a free port, which is read back and released so the server
        ' can bind it.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Dim program As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SearchEngine.exe")
        ' Both paths are quoted because the temp folder or the build folder may contain spaces.
        server = Process.Start("mono", """" & program & """ " & port & " """ & list & """")
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & port & "/")
        ' Waits at most 100 tries of 100 ms for the server to accept a connection, then goes on
        ' even if it never did.
        For tries As Integer = 1 To 100
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", port)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        server.Kill()
        IO.File.Delete(list)
    End Sub
End Class

''' <summary>
''' One fixture, and so one running server, serves every test in this class.
''' </summary>
Public Class RankTests
    Implements IClassFixture(Of SearchEngineFixture)

    Private Const Site As String = "http://www.site.example.jp/shop/index.html"
    ''' <summary>
    ''' Rank, title, address and mark, joined with spaces as Rows joins them: an empty mark leaves a
    ''' trailing space.
    ''' </summary>
    Private Shared ReadOnly FoundRows() As String = {
        "1 りんご園 http://www.fruit.example.jp/ringo/ ",
        "2 青森のりんご http://www.site.example.jp/shop/ringo.html ◎",
        "3 会社案内 http://www.site.example.jp/about.html ",
        "4 ふじ http://www.site.example.jp/shop/fuji/ ◎"}

    Private Shared Function Rows(ByVal table As DataTable) As String()
        Return table.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray)).ToArray()
    End Function

    Private Shared Function Search(ByVal key As String, ByVal count As String) As RankReport.Form1
        Dim form = FormTests.Shown()
        form.Controls("TADDR").Text = Site
        form.Controls("TKEY").Text = key
        form.Controls("TMNUM").Text = count
        FormTests.Click(form, "Button1")
        Return form
    End Function

    Private Shared Function Grid(ByVal form As Form) As DataGrid
        Return CType(form.Controls("DataGrid1"), DataGrid)
    End Function

    Private Shared Function Results(ByVal form As Form) As DataTable
        ' The grid is bound to a DataSet, and DataMember names the table in it that holds the
        ' results.
        Return CType(Grid(form).DataSource, DataSet).Tables(Grid(form).DataMember)
    End Function

    Private Shared Function Ranked(ByVal key As String, ByVal pages As Integer) As CRank
        Return New CRank With {.xUrl = Site, .xKey = key, .maxNum = pages}
    End Function

    <Fact>
    Public Sub FoundSiteIsMarkedAndItsRanksAreNamed()
        ' A count of 1 still yields all four matches, and the message reports ranks up to 4.
        Using form = Search("りんご", "1")
            Assert.True(Grid(form).Visible)
            Assert.Equal(FoundRows, Rows(Results(form)))
            Assert.StartsWith("上位4位まで調査し、あなたのサイトは、2位、4位に見つかりました。", form.Controls("LMESS").Text)
            ' A second run on the same CRank names only its own ranks.
            Dim rank As CRank = Ranked("りんご", 1)
            rank.GetRank(form)
            rank.GetRank(form)
            Assert.StartsWith("上位4位まで調査し、あなたのサイトは、2位、4位に見つかりました。", form.Controls("LMESS").Text)
        End Using
    End Sub

    <Fact>
    Public Sub EveryWordOfAKeywordIsSearchedFor()
        ' Every word must match: ringo.html has りんご but not 王様, so only the fuji page, with 王様 in
        ' its text, is left, numbered as rank 1.
        Assert.Equal({"1 ふじ http://www.site.example.jp/shop/fuji/ ◎"}, Rows(Ranked("りんご 王様", 1).GetRank().Tables("result")))
    End Sub

    <Fact>
    Public Sub RanksGoOnAcrossPagesUntilAnEmptyPage()
        Using form = Search("page", "3")
            Dim table As DataTable = Results(form)
            Assert.Equal(150, table.Rows.Count)
            ' Ranks run on from one result page to the next: row index 100 is rank 101, and row
            ' index 119 is page 120, the site's own.
            Assert.Equal(101, table.Rows(100)("No."))
            Assert.Equal("◎", table.Rows(119)("Mark"))
            Assert.Equal("上位150位まで調査し、あなたのサイトは、120位に見つかりました。" & vbCrLf & "※「対象」を押すと上に持ってくる事が出来ますよ。", form.Controls("LMESS").Text)
        End Using
    End Sub

    <Fact>
    Public Sub SiteNotFoundIsSaid()
        Using form = Search("みかん", "1")
            Assert.Equal("上位1位まで調査しましたが見つかりませんでした。", form.Controls("LMESS").Text)
        End Using
    End Sub

    <Fact>
    Public Sub CountThatIsNotANumberOrNotPositiveFetchesNothing()
        ' Both bad counts stop before any search, so the grid stays hidden.
        Using form = Search("りんご", "abc")
            Assert.Equal("調査数には数値を記入して下さい。", form.Controls("LMESS").Text)
            Assert.False(Grid(form).Visible)
            form.Controls("TMNUM").Text = "0"
            FormTests.Click(form, "Button1")
            Assert.Equal("調査数には1以上の整数値を記入して下さい。", form.Controls("LMESS").Text)
            Assert.False(Grid(form).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GetRankWithoutAFormGivesTheSameTable()
        Assert.Equal(FoundRows, Rows(Ranked("りんご", 1).GetRank().Tables("result")))
    End Sub

    <Fact>
    Public Sub GetInfoEndsAtAPageWithoutResultsOrWithBothNotices()
        Dim rank As CRank = Ranked("みかん", 1)
        ' GetRank runs first so this CRank holds its result table before getInfo is called
        ' directly.
        rank.GetRank()
        Dim count As Integer = 1
        Const Block As String = "<p class=g><a href=http://x.example.jp/>x</a>"
        ' count carries the last rank given out: a page with no blocks returns True to stop and
        ' leaves it at 1, one block with one notice takes rank 2 and returns False, and one block
        ' with both notices takes rank 3 and returns True.
        Assert.True(rank.getInfo("<html>検索結果をすべて表示するには 最も的確な結果を表示するために、</html>", count))
        Assert.Equal(1, count)
        Assert.False(rank.getInfo(Block & "検索結果をすべて表示するには", count))
        Assert.True(rank.getInfo(Block & "検索結果をすべて表示するには 最も的確な結果を表示するために、", count))
        Assert.Equal(3, count)
        ' The site may hold more than 101 of the ranks.
        Assert.False(rank.getInfo(String.Concat(Enumerable.Repeat("<p class=g><a href=http://www.site.example.jp/shop/>s</a>", 102)), count))
    End Sub

    <Fact>
    Public Sub GetInfoNamesFilesByTypeAndFileName()
        Dim rank As CRank = Ranked("みかん", 1)
        Dim table As DataTable = rank.GetRank().Tables("result")
        ' The table already holds the みかん row, so with count 1 these blocks become ranks 2 and 3;
        ' [XLS] is shown as [EXCEL] and each title becomes the file name taken from the address.
        rank.getInfo("<p class=g><a href=http://x.example.jp/docs/report.pdf><font size=-2>[PDF]</font> 報告書</a>" &
                     "<p class=g><a href=http://x.example.jp/list.xls><font size=-2>[XLS]</font> 一覧</a>", 1)
        Assert.Equal({"2 [PDF] report.pdf http://x.example.jp/docs/report.pdf ", "3 [EXCEL] list.xls http://x.example.jp/list.xls "},
                     Rows(table).Skip(1).ToArray())
    End Sub

    <Fact>
    Public Sub EnteringAnAddressCellOpensThatPage()
        Using form = Search("りんご", "1")
            Dim output As New IO.StringWriter()
            ' Navigate writes to standard output, so Console.Out is swapped to catch the address
            ' and restored in Finally for the tests that follow.
            Dim console As IO.TextWriter = System.Console.Out
            System.Console.SetOut(output)
            Try
                ' Marshal.ReleaseComObject after Navigate throws here: there is no COM under Mono.
                Record.Exception(Sub() Grid(form).CurrentCell = New DataGridCell(1, 3))
            Finally
                System.Console.SetOut(console)
            End Try
            ' Row index 1 is the second result, ringo.html, so its address is what Navigate
            ' received.
            Assert.Equal("http://www.site.example.jp/shop/ringo.html", output.ToString().Trim())
        End Using
    End Sub
End Class
