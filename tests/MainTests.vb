Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Threading
Imports WindowsApplication1
Imports Xunit

Public Class MainTests
    ''' <summary>
    ''' The form is shown first because a control on a hidden form reports Visible as False, which
    ''' would break the panel checks.
    ''' </summary>
    Private Shared Function ShownForm() As main
        Dim form As New main()
        form.Show()
        Return form
    End Function

    Private Shared Function NewFolder() As String
        ' A random name under the temp folder gives each call a new, existing directory, which the
        ' folder page needs before it enables second_next.
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder
    End Function

    Private Const Msys As String = "http://127.0.0.1:8124/owner/msys/archive/master.zip"
    Private Const Html As String = "http://127.0.0.1:8124/owner/HTML_PARSER/archive/master.zip"
    ''' <summary>
    ''' Cleared at the start of each Install, so after the call it holds one entry per box closed
    ''' during that install.
    ''' </summary>
    Private Shared ReadOnly errors As New List(Of String)

    ' Serves one file in each of the two repos from the stand-in archive host on port 8124.
    Shared Sub New()
        Dim root As String = NewFolder()
        Directory.CreateDirectory(Path.Combine(root, "msys"))
        Directory.CreateDirectory(Path.Combine(root, "HTML_PARSER"))
        File.WriteAllText(Path.Combine(root, "msys", "msys.txt"), "msys")
        File.WriteAllText(Path.Combine(root, "HTML_PARSER", "parser.txt"), "parser")
        ' The host blocks in GetContext forever, so it runs as a background thread to let the test
        ' process exit.
        Dim host As New Thread(Sub() ArchiveHost.Main({"8124", root})) With {.IsBackground = True}
        host.Start()
    End Sub

    ' Installs from the two addresses into a new folder until Finish is enabled, or until a second
    ' after an error box; each box is closed and its text kept in errors.
    Private Shared Function Install(msysRepo As String, htmlRepo As String) As main
        ' Both variables are set before the form is created and before any click.
        Environment.SetEnvironmentVariable("MSYS_REPO", msysRepo)
        Environment.SetEnvironmentVariable("HTML_REPO", htmlRepo)
        errors.Clear()
        Dim form As main = ShownForm()
        form.next_top.PerformClick()
        form.msys_location.Text = NewFolder()
        ' This is the overall limit of 30 seconds; after each closed box the tick moves it to one
        ' second ahead, so a failed install returns about a second after its last error.
        Dim deadline As Date = Date.Now.AddSeconds(30)
        Using closer As New Windows.Forms.Timer() With {.Interval = 100, .Enabled = True}
            AddHandler closer.Tick, Sub()
                                        ' ToArray takes a snapshot because closing a form changes
                                        ' Application.OpenForms during the loop.
                                        For Each box As Form In Application.OpenForms.OfType(Of Form)().Where(Function(open) open IsNot form).ToArray()
                                            errors.Add(CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                            box.Close()
                                            deadline = Date.Now.AddSeconds(1)
                                        Next
                                    End Sub
            ' The timer is already enabled here, so a box opened while this click runs is still
            ' closed on a later tick.
            form.second_next.PerformClick()
            ' DoEvents lets timer ticks and download callbacks run on this thread while the loop
            ' waits for third_next.
            While Not form.third_next.Enabled AndAlso Date.Now < deadline
                Application.DoEvents()
            End While
        End Using
        Return form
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
        Using form As main = Install(Msys, Html)
            Assert.True(File.Exists(Path.Combine(form.msys_location.Text, "msys-master", "msys.txt")))
            ' The HTML_PARSER archive is expected to unpack inside the msys-master folder.
            Assert.True(File.Exists(Path.Combine(form.msys_location.Text, "msys-master", "HTML_PARSER-master", "parser.txt")))
            Assert.Equal(400, form.overall.Value)
            Assert.Empty(errors)
        End Using
    End Sub

    <Fact>
    Public Sub InstallStopsAtAFailedDownloadOrArchiveAndShowsTheError()
        Dim missing As String = "http://127.0.0.1:8124/owner/missing/archive/master.zip"
        Dim notZip As String = Path.Combine(NewFolder(), "master.zip")
        File.WriteAllText(notZip, "not a zip")
        ' Each row holds the msys address, the HTML address and text expected in the single error
        ' box. An unknown repo folder makes the host answer 404. The not-zip file is reached
        ' through a file URI, and its expected text is empty, so only the single box is checked.
        For Each repos As String() In {New String() {missing, Html, "404"}, New String() {Msys, missing, "404"},
                                       New String() {New Uri(notZip).AbsoluteUri, Html, ""}, New String() {Msys, New Uri(notZip).AbsoluteUri, ""}}
            Using form As main = Install(repos(0), repos(1))
                Assert.Contains(repos(2), Assert.Single(errors))
                Assert.False(form.third_next.Enabled)
            End Using
        Next
    End Sub

    <Fact>
    Public Sub DownloadOfUnknownSizeShowsZeroPercent()
        Using form As main = ShownForm()
            ' The arguments are 0 percent, no user token, 209 bytes received and -1 for the total,
            ' which marks the size as unknown.
            Dim unknownSize As Object = Activator.CreateInstance(GetType(DownloadProgressChangedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, {0, Nothing, 209L, -1L}, Nothing)
            For Each handler As String In {"client_ProgressChanged", "client_ProgressChanged_git"}
                GetType(main).GetMethod(handler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form, unknownSize})
                Assert.EndsWith(": 0%", form.individual_info.Text)
            Next
        End Using
    End Sub
End Class
