<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives Form1 only through its controls, found by name, so renaming a control breaks these tests.
''' The tests read and write one settings file and swap Console.Out, which holds only while tests
''' run one at a time.
''' </summary>
Public Class FormTests
    ' Form1's settings file: ProgramFiles is empty under Mono, so it is this name in the working folder.
    Private Shared ReadOnly IniFile As String = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\RankReport\rankreport.ini"

    ''' <summary>
    ''' Show raises the form's Load, which fills the controls checked below; Button.PerformClick
    ''' also does nothing on a form that was never shown. The caller disposes the form.
    ''' </summary>
    Friend Shared Function Shown() As RankReport.Form1
        Dim form As New RankReport.Form1()
        form.Show()
        Return form
    End Function

    ''' <summary>
    ''' A name that matches no control gives Nothing, so the call then fails with an exception
    ''' instead of quietly skipping the click.
    ''' </summary>
    Friend Shared Sub Click(ByVal form As Form, ByVal name As String)
        CType(form.Controls(name), Button).PerformClick()
    End Sub

    <Fact>
    Public Sub StartWithoutSettingsGreetsANewUserWithTheDefaults()
        ' Expects no settings file, which holds only if every test that saves deletes the file
        ' afterwards.
        Using form = Shown()
            Assert.StartsWith("はじめまして！", form.Controls("LMESS").Text)
            Assert.Equal("http://www.google.com/webhp?hl=ja", form.Controls("TADDR").Text)
            Assert.Equal("検索", form.Controls("TKEY").Text)
            Assert.Equal("10", form.Controls("TMNUM").Text)
            Assert.False(form.Controls("DataGrid1").Visible)
        End Using
    End Sub

    <Fact>
    Public Sub QuitClosesTheWindow()
        Using form = Shown()
            Click(form, "BEND")
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub HelpLinkCoversTheLabelWithTheHelpAddress()
        Using form = Shown()
            Dim help = CType(form.Controls("LinkLabel1"), LinkLabel)
            Assert.Equal("ヘルプ", help.Text)
            Dim link As LinkLabel.Link = Assert.Single(help.Links.Cast(Of LinkLabel.Link)())
            Assert.Equal(0, link.Start)
            Assert.Equal(3, link.Length)
            Assert.Equal("http://help.example/", link.LinkData)
        End Using
    End Sub

    <Fact>
    Public Sub SavedSettingsComeBackAtStartAfterAShorterSave()
        Try
            Using form = Shown()
                ' A long address is saved first, so the second, shorter save must replace the
                ' whole file rather than leave the tail of the first one behind.
                form.Controls("TADDR").Text = "http://www.a-very-long-site-name.example.jp/some/deep/path/"
                Click(form, "BSAVE")
                form.Controls("TADDR").Text = "http://s.jp/"
                form.Controls("TKEY").Text = "順位"
                form.Controls("TMNUM").Text = "3"
                Click(form, "BSAVE")
                Assert.StartsWith("設定内容を保存しました。", form.Controls("LMESS").Text)
            End Using
            Using form = Shown()
                Assert.Equal("http://s.jp/", form.Controls("TADDR").Text)
                Assert.Equal("順位", form.Controls("TKEY").Text)
                Assert.Equal("3", form.Controls("TMNUM").Text)
                Assert.StartsWith("こんにちは！", form.Controls("LMESS").Text)
            End Using
        Finally
            ' Removed even when an assertion fails, so later tests start without settings.
            IO.File.Delete(IniFile)
        End Try
    End Sub
End Class
