' A three-panel setup wizard asks for an existing folder, then downloads a zip archive from a
' configurable address, extracts it there, downloads a second archive and extracts that into the
' folder's msys-master subfolder. Control runs through chained WebClient events. The second
' panel's Next starts the first download. Its completion handler extracts it and starts the second
' download, whose completion handler extracts that one and enables Finish. Archive paths are
' rebuilt from msys_location.Text and the repository addresses at each step, so they depend on the
' folder text staying as chosen. The overall bar runs from 0 to 400: 0–100 for the first download,
' 200 after the first extraction, 200–300 for the second download and 400 when done.
Imports System.IO.Compression
Imports System.IO
Imports System.Net

Public Class main
    ''' <summary>
    ''' The two-argument If returns the environment variable when it is set and falls back to the
    ''' built-in address when it is Nothing.
    ''' </summary>
    Dim msysRepo As String = If(Environment.GetEnvironmentVariable("MSYS_REPO"), "https://github.com/Valdemex/msys/archive/master.zip")
    Dim htmlRepo As String = If(Environment.GetEnvironmentVariable("HTML_REPO"), "https://github.com/Valdemex/HTML_PARSER/archive/master.zip")
    Private Sub main_Load(sender As Object, e As EventArgs) Handles MyBase.Load 'Initialize and resize the form
        Me.Height = 420
        Me.Width = 600
        Dim formWidth As Integer = Me.Width

        ' Centering uses x = formWidth / 2 - controlWidth / 2, so a 200-pixel-wide control on the
        ' 600-pixel form lands at x = 200.
        main_info.Location = New Point(formWidth / 2 - main_info.Width / 2, 200)
        icon_pic.Location = New Point(formWidth / 2 - icon_pic.Width / 2, 30)

        second_panel.Visible = False
        third_panel.Visible = False

        second_info.Location = New Point(formWidth / 2 - second_info.Width / 2, 100)

        ' The field is shifted 40 pixels left so the browse button placed just after it (6 pixels
        ' right, 1 pixel up) still fits in the centred row.
        msys_location.Location = New Point(formWidth / 2 - msys_location.Width / 2 - 40, 150)

        second_browse.Location = New Point(msys_location.Location.X + msys_location.Width + 6, msys_location.Location.Y - 1)

        individual.Location = New Point(formWidth / 2 - individual.Width / 2, 100)

        individual_info.Location = New Point(formWidth / 2 - individual_info.Width / 2, 100 + individual.Height + 4)

        overall.Location = New Point(formWidth / 2 - overall.Width / 2, 200)
        overall.Minimum = 0
        overall.Maximum = 400
    End Sub

    Private Sub cancel_top_Click(sender As Object, e As EventArgs) Handles cancel_top.Click
        Me.Close()
    End Sub

    Private Sub next_top_Click(sender As Object, e As EventArgs) Handles next_top.Click
        first_panel.Visible = False
        second_panel.Visible = True
    End Sub

    Private Sub second_back_Click(sender As Object, e As EventArgs) Handles second_back.Click
        second_panel.Visible = False
        first_panel.Visible = True
    End Sub
    Private Sub second_browse_Click(sender As Object, e As EventArgs) Handles second_browse.Click
        ' Only the text is set here; msys_location_TextChanged then decides whether Next is
        ' enabled.
        If folder_dia.ShowDialog() = Windows.Forms.DialogResult.OK Then
            msys_location.Text = folder_dia.SelectedPath
        End If
    End Sub
    ''' <summary>
    ''' Returns the zero-based position of the nth occurrence of t, or -1 when there are fewer than
    ''' n. For "a/b/c" with '/' and n = 2 the result is 3. An n of zero or less never matches.
    ''' </summary>
    Function GetNthIndex(ByVal s As String, ByVal t As Char, ByVal n As Integer) As Integer
        Dim count As Integer = 0
        For i As Integer = 0 To s.Length - 1
            If s(i) = t Then
                count += 1
                If count = n Then
                    Return i
                End If
            End If
        Next
        Return -1
    End Function
    Private Function GetFileNameFromURL(URL As String) As String
        Dim fileName As String
        If URL.IndexOf("/"c) = -1 Then
            fileName = String.Empty
        Else
            fileName = "\" + URL.Substring(GetNthIndex(URL, "/"c, 4) + 1, GetNthIndex(URL, "/"c, 5) - GetNthIndex(URL, "/"c, 4) - 1) + ".zip"
        End If
        Return fileName
    End Function

    Private Sub second_next_Click(sender As Object, e As EventArgs) Handles second_next.Click
        second_panel.Visible = False
        third_panel.Visible = True

        Dim client As WebClient = New WebClient()
        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted
        individual_info.Text = "Getting Address for msys environment"
        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)
        ' For a chosen folder "C:\x\", the trailing backslash is trimmed and the download goes to
        ' "C:\x\repo.zip".
        client.DownloadFileAsync(New Uri(msysRepo), msys_location.Text.TrimEnd("\"c) + GetFileNameFromURL(msysRepo))
        ' Finish stays disabled until the second extraction succeeds.
        third_next.Enabled = False
    End Sub

    Private Sub client_ProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs)
        Dim received As Double = e.BytesReceived
        Dim total As Double = e.TotalBytesToReceive
        ' For example, 1536 of 4096 bytes gives 37.5, which is shown as 37%.
        ' A server that sends no length gives a total of -1, which is shown as 0%.
        Dim percentage As Double = If(total > 0, (received / total) * 100, 0)

        individual_info.Text = "Downloading Base MSYS Environment: " + Math.Truncate(percentage).ToString() + "%"

        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)

        ' During the first stage the overall bar mirrors this value, which covers 0–100 of its
        ' 400.
        individual.Value = CInt(Math.Truncate(percentage))
        overall.Value = individual.Value
    End Sub

    Private Sub msys_location_TextChanged(sender As Object, e As EventArgs) Handles msys_location.TextChanged
        ' An empty or nonexistent path keeps Next disabled.
        If (Directory.Exists(msys_location.Text)) Then
            second_next.Enabled = True
        Else
            second_next.Enabled = False
        End If
    End Sub

    Private Sub client_DownloadCompleted(sender As Object, e As ComponentModel.AsyncCompletedEventArgs)
        ' Each download gets its own WebClient, so the one raising this event is disposed here.
        DirectCast(sender, WebClient).Dispose()
        ' After an error the wizard stays on the third panel with Finish disabled, and the chain
        ' stops.
        If e.Error IsNot Nothing Then
            MessageBox.Show(vbCrLf + e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        individual_info.Text = "Extracting Base MSYS Environment..."
        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)

        Try
            ' ExtractToDirectory throws IOException when an extracted file already exists, so
            ' running again into the same folder ends in the catch below.
            ZipFile.ExtractToDirectory(msys_location.Text.TrimEnd("\"c) + GetFileNameFromURL(msysRepo), msys_location.Text)
        Catch ioEx As Exception When TypeOf ioEx Is IOException OrElse TypeOf ioEx Is InvalidDataException
            MessageBox.Show(vbCrLf + ioEx.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' The overall bar jumps from at most 100 to 200 once the first archive is extracted.
        overall.Value = 200

        Dim client As WebClient = New WebClient()
        AddHandler client.DownloadProgressChanged, AddressOf client_ProgressChanged_git
        AddHandler client.DownloadFileCompleted, AddressOf client_DownloadCompleted_git
        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)

        ' The second archive is saved in the same chosen folder under its own derived name.
        client.DownloadFileAsync(New Uri(htmlRepo), msys_location.Text.TrimEnd("\"c) + GetFileNameFromURL(htmlRepo))
    End Sub
    Private Sub client_ProgressChanged_git(sender As Object, e As DownloadProgressChangedEventArgs)
        Dim received As Double = e.BytesReceived
        Dim total As Double = e.TotalBytesToReceive
        Dim percentage As Double = If(total > 0, (received / total) * 100, 0)

        individual_info.Text = "Getting files for HTML PARSER: " + Math.Truncate(percentage).ToString() + "%"

        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)

        individual.Value = CInt(Math.Truncate(percentage))
        ' Offsetting by 200 places the second download in the 200–300 range of the overall bar.
        overall.Value = 200 + individual.Value
    End Sub

    Private Sub client_DownloadCompleted_git(sender As Object, e As ComponentModel.AsyncCompletedEventArgs)
        DirectCast(sender, WebClient).Dispose()
        If e.Error IsNot Nothing Then
            MessageBox.Show(vbCrLf + e.Error.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If
        individual_info.Text = "Moving files for HTML PARSER..."
        individual_info.Location = New Point(Me.Width / 2 - individual_info.Width / 2, 100 + individual.Height + 4)
        Try
            ' The second archive is extracted into the msys-master subfolder under the chosen
            ' folder, not the folder itself.
            ZipFile.ExtractToDirectory(msys_location.Text.TrimEnd("\"c) + GetFileNameFromURL(htmlRepo), msys_location.Text.TrimEnd("\"c) + "\msys-master\")
        Catch ioEx As Exception When TypeOf ioEx Is IOException OrElse TypeOf ioEx Is InvalidDataException
            MessageBox.Show(vbCrLf + ioEx.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try
        ' The jump from at most 300 to the bar's maximum marks completion.
        overall.Value = overall.Maximum
        individual_info.Text = "Done"
        third_next.Enabled = True
    End Sub


    Private Sub third_back_Click(sender As Object, e As EventArgs) Handles third_back.Click
        ' Answering Yes exits the application even while a download is still running.
        If MessageBox.Show("Do you want to exit? (The installation will cancel)", "Exit Installer", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            Application.Exit()
        End If
    End Sub

    Private Sub third_next_Click(sender As Object, e As EventArgs) Handles third_next.Click
        Application.Exit()
    End Sub
End Class
