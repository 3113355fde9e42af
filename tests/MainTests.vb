Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports WindowsApplication1
Imports Xunit

Public Class MainTests
    Private Shared Function ShownForm() As main
        Dim form As New main()
        form.Show()
        Return form
    End Function

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    <Fact>
    Public Sub WelcomePageOpensWithItsTextAndImage()
        Using form As main = ShownForm()
            Assert.True(form.first_panel.Visible)
            Assert.False(form.second_panel.Visible)
            Assert.Contains("Next", form.main_info.Text)
            Assert.NotNull(form.icon_pic.Image)
        End Using
    End Sub

    <Fact>
    Public Sub CloseOnTheWelcomePageClosesTheWindow()
        Dim form As main = ShownForm()
        form.cancel_top.PerformClick()
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub NextShowsTheFolderPageAndBackTheWelcomePage()
        Using form As main = ShownForm()
            form.next_top.PerformClick()
            Assert.True(form.second_panel.Visible)
            Assert.False(form.first_panel.Visible)
            form.second_back.PerformClick()
            Assert.True(form.first_panel.Visible)
            Assert.False(form.second_panel.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub FolderPageNextIsEnabledOnlyWhileTheFolderExists()
        Using form As main = ShownForm()
            form.next_top.PerformClick()
            Dim folder As String = NewFolder()
            form.msys_location.Text = folder
            Assert.True(form.second_next.Enabled)
            form.msys_location.Text = Path.Combine(folder, "missing")
            Assert.False(form.second_next.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ArchiveNameIsTheFifthPathPartOfTheAddress()
        Using form As New main()
            Dim getFileName As MethodInfo = GetType(main).GetMethod("GetFileNameFromURL", BindingFlags.NonPublic Or BindingFlags.Instance)
            Assert.Equal("\msys.zip", getFileName.Invoke(form, {"https://github.com/owner/msys/archive/master.zip"}))
            Assert.Equal("", getFileName.Invoke(form, {"msys.zip"}))
            Assert.Equal(-1, form.GetNthIndex("a/b/c", "/"c, 3))
        End Using
    End Sub

    <Fact>
    Public Sub InstallDownloadsAndUnpacksBothArchives()
        Dim root As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(root, "msys"))
        Directory.CreateDirectory(Path.Combine(root, "HTML_PARSER"))
        File.WriteAllText(Path.Combine(root, "msys", "msys.txt"), "msys")
        File.WriteAllText(Path.Combine(root, "HTML_PARSER", "parser.txt"), "parser")
        Dim host As New Thread(Sub() ArchiveHost.Main({"8124", root})) With {.IsBackground = True}
        host.Start()
        Environment.SetEnvironmentVariable("MSYS_REPO", "http://127.0.0.1:8124/owner/msys/archive/master.zip")
        Environment.SetEnvironmentVariable("HTML_REPO", "http://127.0.0.1:8124/owner/HTML_PARSER/archive/master.zip")
        Dim folder As String = NewFolder()
        Using form As main = ShownForm()
            form.next_top.PerformClick()
            form.msys_location.Text = folder
            form.second_next.PerformClick()
            Dim deadline As Date = Date.Now.AddSeconds(30)
            While Not form.third_next.Enabled AndAlso Date.Now < deadline
                Application.DoEvents()
            End While
            Assert.True(File.Exists(Path.Combine(folder, "msys-master", "msys.txt")))
            Assert.True(File.Exists(Path.Combine(folder, "msys-master", "HTML_PARSER-master", "parser.txt")))
            Assert.Equal(400, form.overall.Value)
        End Using
    End Sub
End Class
