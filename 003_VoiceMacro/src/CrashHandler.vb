' Shows a crash dialog whose text box already holds the crash text when it opens, and can report
' that crash by e-mail, by clipboard or by an HTTPS POST. On Shown it reads OS details through WMI
' into three shared fields and puts them and the product version above the existing text. Stack
' traces from plugin code turn automatic sending off. Closing by either button or by the window
' itself runs CheckAutoSend once, guarded by meclosing, and that posts the report built from exc,
' so exc must be set before the form closes.
Imports System.Net
Imports System.Text


Public Class CrashHandler
    Public exc As Exception
    ''' <summary>
    ''' Set by both buttons so the FormClosing that follows their DialogResult does not send a
    ''' second time; reset on each Shown.
    ''' </summary>
    Dim meclosing As Boolean = False
    Private Sub btnContinue_Click(sender As Object, e As EventArgs) Handles btnContinue.Click
        meclosing = True
        CheckAutoSend()
        Me.DialogResult = DialogResult.Ignore
    End Sub

    Private Sub brnTerminate_Click(sender As Object, e As EventArgs) Handles brnTerminate.Click
        meclosing = True
        CheckAutoSend()
        Me.DialogResult = DialogResult.Abort
    End Sub

    ''' <summary>
    ''' Does nothing unless auto-send is checked. Otherwise it tries ReportCrash at most three times
    ''' (i = 0, 1, 2), pausing 300 ms after each failure. On success or after the third failure it
    ''' hides the panel and re-enables the layout.
    ''' </summary>
    Private Sub CheckAutoSend()
        If cbAutoSend.Checked Then
            TableLayoutPanel1.Enabled = False
            pnSendReportInfo.Visible = True
            ' Lets the info panel paint before the blocking network call.
            Application.DoEvents()
            For i = 0 To 2 ' try to send it a couple of times
                If Not ReportCrash(exc) Then
                    Application.DoEvents()
                    Threading.Thread.Sleep(300)
                    Application.DoEvents()
                Else
                    pnSendReportInfo.Visible = False
                    TableLayoutPanel1.Enabled = True
                    Exit Sub
                End If
            Next
            Application.DoEvents()
            pnSendReportInfo.Visible = False
            TableLayoutPanel1.Enabled = True
        End If

    End Sub


    Private Sub CrashHandler_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.Icon = My.Resources.VoiceMacro
        pbErrorIcon.Image = SystemIcons.Error.ToBitmap
    End Sub

    Private Sub llblSendReport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llblSendReport.LinkClicked
        Try
            ' Line breaks become %0D and & becomes %26, so the body is not cut off at those
            ' characters in the mailto query. A failure to start the mail handler is ignored.
            Process.Start("mailto:support@crashreports.example?subject=Crash report&body=" & txtCrashText.Text.Replace(vbCrLf, "%0D").Replace("&", "%26") & "%0D%0D")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub llcopytoclip_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles llcopytoclip.LinkClicked
        Try
            Clipboard.SetText(txtCrashText.Text & vbCrLf)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub CrashHandler_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        meclosing = False
        ' Setting TopMost and then clearing it brings the dialog to the front once without keeping
        ' it above other windows.
        Me.TopMost = True
        Me.TopMost = False
        getOperatingSystemInfo()
        ' The header goes above the text set by the caller. Unset OS fields concatenate as empty
        ' strings.
        txtCrashText.Text = "OS Version: " & Caption & " " & OSArchitecture & " " & CSDVersion & vbCrLf & "VoiceMacro Version: " & Application.ProductVersion.ToString & vbCrLf & vbCrLf & txtCrashText.Text
        If txtCrashText.Text.Contains("VoiceMacro.Main.LoadPlugins") Or txtCrashText.Text.Contains("vmAPI.vmInterface") Then
            Me.Text = "VoiceMacro Crash Handler - Plugin exception"
            cbAutoSend.Checked = False
        Else
            cbAutoSend.Checked = True
        End If
    End Sub

    Dim Caption As String
    Dim OSArchitecture As String
    Dim CSDVersion As String

    ''' <summary>
    ''' Returns True only when the server's whole reply is exactly "Ok". A Nothing exc or stack
    ''' trace, a network error or any other exception makes it return False. The TLS setting applies
    ''' to the whole process.
    ''' </summary>
    Private Function ReportCrash(exc As Exception) As Boolean
        Try
            ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12
            ' A fixed path prefix is cut from the stack trace, and ".vb:" becomes ": " in both
            ' message and trace.
            Dim reportstring As String = "OS Version: " & Caption & " " & OSArchitecture & " " & CSDVersion & vbCrLf & "VoiceMacro Version: " & Application.ProductVersion.ToString & vbCrLf & vbCrLf & "Exception:" & vbCrLf & "   " & exc.Message.ToString.Replace(".vb:", ": ") & vbCrLf & vbCrLf & "Stacktrace:" & vbCrLf & exc.StackTrace.Replace("E:\Data\Visual Studio 2015\Projects\VoiceMacro\VoiceMacro\", "").Replace(".vb:", ": ")
            ' & < > and " become placeholders, and the field is then URL-encoded. For example,
            ' "a&b" arrives as "a(ND)b".
            reportstring = "report=" & WebUtility.UrlEncode(reportstring.Replace("&", "(ND)").Replace(">", "(gt)").Replace("<", "(lt)").Replace("""", "(quote)"))
            Dim request As WebRequest = WebRequest.Create("https://crashreports.example/crashreports/index.php")
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(reportstring)

            request.Method = "POST"
            ' The length is counted in UTF-8 bytes. After UrlEncode the text is all ASCII, so
            ' bytes and characters match.
            request.ContentLength = byteArray.Length
            request.ContentType = "application/x-www-form-urlencoded"

            ' Get the request stream.
            Dim dataStream As IO.Stream = request.GetRequestStream()
            Try
                ' Write the data to the request stream.
                dataStream.Write(byteArray, 0, byteArray.Length)
            Finally
                ' Close the Stream object.
                dataStream.Close()
            End Try

            ' Get the response.
            Dim responseFromServer As String = Nothing
            Using response As WebResponse = request.GetResponse()

                ' Get the stream containing content returned by the server.
                dataStream = response.GetResponseStream()
                ' Open the stream using a StreamReader for easy access.
                Using reader As New IO.StreamReader(dataStream)
                    ' Read the content.
                    responseFromServer = reader.ReadToEnd()
                    ' Clean up the streams.
                    reader.Close()
                    dataStream.Close()
                End Using
                response.Close()
            End Using

            If responseFromServer = "Ok" Then Return True
        Catch ex As Exception

        End Try
        Return False
    End Function

    ''' <summary>
    ''' Each property is copied only when WMI returns it, so a missing one leaves its field
    ''' unchanged. If several rows come back, the last row wins. Any WMI failure is swallowed and
    ''' leaves the fields as they were.
    ''' </summary>
    Public Sub getOperatingSystemInfo()

        Try

            Using osinfo As New Management.ManagementObjectSearcher("select * from Win32_OperatingSystem")
            Using results As Management.ManagementObjectCollection = osinfo.Get

            For Each os As Management.ManagementObject In results
                Using os

                If Not os("Caption") Is Nothing Then

                    Caption = os("Caption").ToString

                End If

                If Not os("OSArchitecture") Is Nothing Then

                    OSArchitecture = os("OSArchitecture").ToString

                End If

                If Not os("CSDVersion") Is Nothing Then

                    CSDVersion = os("CSDVersion").ToString

                End If

                End Using
            Next
            End Using
            End Using

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CrashHandler_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' This branch covers closing without either button, such as from the title bar, so the
        ' report is still sent once.
        If meclosing = False Then
            meclosing = True
            CheckAutoSend()
        End If
    End Sub

End Class
