Friend Class RemoteListener

    Private f As Main
    Private Port As Integer
    Private Host As String
    Private Listener As New Net.HttpListener
    ''' <summary>
    ''' Cleared by StopWebServer and on fatal start errors; MainLoop checks it before dispatching
    ''' each request and when deciding whether to rebuild the listener after a failure.
    ''' </summary>
    Private _keepGoing As Boolean = True
    Private _mainLoop As Threading.Thread
    ''' <summary>
    ''' Set by MainLoop when it gives up or is told to stop; StartWebServer's polling loop returns
    ''' only once this becomes True.
    ''' </summary>
    Private Aborted As Boolean = False

    ''' <summary>
    ''' Only stores the settings; nothing listens until StartWebServer is called.
    ''' </summary>
    Public Sub New(ByRef _f As Main, _Host As String, _Port As Integer)
        Host = _Host
        Port = _Port
        f = _f
    End Sub

    ''' <summary>
    ''' Blocks the calling thread until the listener loop aborts, so the caller waits for the whole
    ''' lifetime of the server.
    ''' </summary>
    Public Sub StartWebServer()
        Try
            Listener = New Net.HttpListener
        Catch ex As Exception
            If TypeOf ex Is ComponentModel.Win32Exception Then
                Dim e As ComponentModel.Win32Exception = CType(ex, ComponentModel.Win32Exception)
                f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error code: " & e.ErrorCode, Color.Red, "-1", "!", "Error initializing remote listener")
            End If
            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error trying to initialize remote listener: " & ex.Message.ToString(), Color.Red, "-1", "!", "Error initializing remote listener")
            Aborted = True
            Exit Sub
        End Try
        Listener.Prefixes.Add("http://" & Host & ":" & Port & "/")
        If Not _mainLoop Is Nothing Then 'if threads is running forget about it
            ' A second call while the earlier loop thread is still running returns here without
            ' starting another loop.
            If _mainLoop.ThreadState = Threading.ThreadState.Running Then Exit Sub
        End If

        _keepGoing = True

        _mainLoop = New Threading.Thread(AddressOf MainLoop)
        _mainLoop.Start()
        Try
            Do
                ' Start errors surface inside MainLoop on the other thread, so this thread learns
                ' of them only through the Aborted flag, checked every 18 ms.
                Threading.Thread.Sleep(18)
                If Aborted Then Exit Sub 'listener errors are thrown from the loop async :

            Loop
        Catch ex As Exception
            ' Reached only if this thread itself throws while sleeping; the server is then shut
            ' down.
            StopWebServer()
        End Try
    End Sub

    Public Sub StopWebServer()

        ' Must be cleared before the listener is stopped: the failing GetContextAsync in MainLoop
        ' then takes the Aborted branch instead of rebuilding the listener.
        _keepGoing = False
        Try
            ' Shares the lock MainLoop holds while processing a request, so a request in progress
            ' finishes before the listener stops.
            SyncLock Listener
                If Listener.IsListening Then
                    Listener.Stop()
                End If
                f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Stopped  listening on " & Host & ":" & Port, Color.LightSkyBlue, "-1", "i", "")
            End SyncLock
        Catch ex As Exception
        End Try

        Try
            ' Wakes the thread if it is sleeping in MainLoop's retry wait, where the
            ' ThreadInterruptedException is caught and the loop aborts.
            _mainLoop.Interrupt()

            If f.AppIsClosing = True Then Exit Sub
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Walks the InnerException chain recursively: an HttpListenerException (a Win32Exception) with
    ''' code 183 gives True at the top level, a wrapper around one with code 5 gives True one level
    ''' down, and a chain with no match ends in False.
    ''' </summary>
    Private Function ExceptionContainsErrorCode(ByVal e As Exception, ByVal ErrorCode As Integer) As Boolean
        If TypeOf e Is ComponentModel.Win32Exception AndAlso ErrorCode = CType(e, ComponentModel.Win32Exception).ErrorCode Then
            Return True
        ElseIf Not e.InnerException Is Nothing Then
            Return ExceptionContainsErrorCode(e.InnerException, ErrorCode)
        Else
            Return False
        End If
    End Function

    Private Sub ProcessRequest(ByVal context As Net.HttpListenerContext)

        Dim resp = context.Response
        Dim content As String = ""
        Dim remip As String = context.Request.RemoteEndPoint.Address.ToString
        ' The IPv6 loopback is logged and passed on as its IPv4 form.
        If remip = "::1" Then remip = "127.0.0.1" 'so wrong ipv6!

        Try
            Dim flagrcvd As Boolean = False

            ' Any other HTTP method gets an empty 404 reply.
            Select Case context.Request.HttpMethod
                Case "GET", "PUT", "OPTIONS", "POST"
                    ' Only the percent-decoded path is used and the query string is ignored, e.g.
                    ' "/executemacro=%22My%20Macro%22" becomes "/executemacro="My Macro"".
                    content = Uri.UnescapeDataString(context.Request.Url.AbsolutePath)

                    Dim _response As String = Nothing
                    Select Case content.ToLower
                        ' A bare root request serves as a connection check and gets a 200 reply.
                        Case "/" 'return "connected"

                            _response = "Connection established!"
                            flagrcvd = True
                            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), context.Request.RemoteEndPoint.Address.ToString & " established a connection!", Color.LightSkyBlue, "-1", "E", remip & " established a connection!")
                        Case Else
                            ' Lower-cased substring matches anywhere in the path, so one request
                            ' may carry several space-separated options.
                            If content.ToLower.Contains("/executemacro=") Or content.ToLower.Contains("/setvariable:") Or content.ToLower.Contains("/getvariable=") Or content.ToLower.Contains("/showwindow") Or content.ToLower.Contains("/voicecommand=") Then

                                f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), remip & ": " & content, Color.LightSkyBlue, "-1", "E", remip & " sent data!")

                                ' The split uses a space separator; each element is then rewritten
                                ' in place so its keyword prefix is lower case and surrounding
                                ' quotes are removed.
                                Dim options() As String = SplitWhilePreservingQuotedValues(content, " "c, True)
                                Dim description As String
                                For i = 0 To options.Count - 1
                                    If options(i).ToLower.StartsWith("/setvariable:") Then
                                        ' 13 is the length of "/setvariable:".
                                        description = options(i).Substring(13)
                                        ' A value without "=" makes IndexOf return -1, Substring
                                        ' throws, and the request ends in the 500 "Error!" reply.
                                        Dim varname As String = description.Substring(0, description.IndexOf("="))
                                        Dim varvalue As String = ""
                                        If varname <> "" Then
                                            varvalue = description.Substring(varname.Length + 1)
                                        End If

                                        ' Example: "/SetVariable:name_g="a b"" is rebuilt as
                                        ' "/setvariable:name_g=a b".
                                        If varvalue.StartsWith("""") And varvalue.EndsWith("""") Then
                                            varvalue = varvalue.Substring(1, varvalue.Length - 2)
                                        End If

                                        options(i) = "/setvariable:" & varname & "=" & varvalue
                                    ElseIf options(i).ToLower.StartsWith("/getvariable=") Then
                                        description = options(i).Substring(13)
                                        ' Clears any earlier reply, so with several getvariable
                                        ' options the last one's value is returned.
                                        _response = Nothing
                                        If description <> "" Then
                                            ' Only the end of the whole text is checked, so
                                            ' "Profile,score_p" passes as a _p name.
                                            If description.EndsWith("_g") Or
                                                    description.EndsWith("_p") Or
                                                    description.EndsWith("_s") Then
                                                Dim _PGUID As String = ""
                                                If description.Contains(",") Then
                                                    ' Only logged; a non-_p name with a profile part
                                                    ' still goes on to the lookup below.
                                                    If Not description.EndsWith("_p") Then f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error: only _p variables support ProfileGUID parameter!", Color.Red, "-1", "!", "")
                                                    ' The length test requires at least one character
                                                    ' after a 36-character GUID and its comma, e.g.
                                                    ' "<guid>,count_p" gives _PGUID "<guid>" and name
                                                    ' "count_p".
                                                    If description.Length > 36 + 1 AndAlso description.Substring(36, 1) = "," AndAlso IsGuid(description.Substring(0, 36)) Then
                                                        _PGUID = description.Substring(0, 36)
                                                        description = description.Substring(37)
                                                    Else
                                                        ' Without a GUID, the text before the first comma is
                                                        ' a profile name with quotes trimmed, matched
                                                        ' exactly against ProfileName; e.g. ""My
                                                        ' Profile",count_p" looks up My Profile.
                                                        Dim pname As String = description.Substring(0, description.IndexOf(","))
                                                        pname = pname.Trim(""""c)
                                                        description = description.Substring(description.IndexOf(",") + 1)

                                                        If Not f._Profiles Is Nothing Then
                                                            If f._Profiles.Count > 0 Then
                                                                For prof = 0 To f._Profiles.Count - 1
                                                                    If f._Profiles(prof).ProfileName = pname Then
                                                                        _PGUID = f._Profiles(prof).GUID
                                                                        Exit For
                                                                    End If
                                                                Next
                                                            End If
                                                        End If

                                                        ' GetVariable is still called below, with an empty
                                                        ' profile GUID.
                                                        If _PGUID = "" Then f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error: Profile name " & pname & " not found!", Color.Red, "-1", "!", "Error: Profile name " & pname & " not found!")

                                                    End If

                                                End If

                                                _response = CStr(f.Invoke(New GetVariableEvent(AddressOf Main.GetVariable), description, _PGUID))
                                            Else
                                                f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error: only _g , _p and _s variables allowed!", Color.Red, "-1", "!", "Error: only _g , _p and _s variables allowed!")
                                            End If
                                        End If
                                        ' In VB a String equals Nothing when it is empty too, so
                                        ' an empty variable value also produces "ERR!".
                                        If _response = Nothing Then
                                            _response = "ERR!"
                                        End If
                                        ' The element is blanked so ProcessArguments does not see
                                        ' the getvariable request again.
                                        options(i) = ""
                                    ElseIf options(i).ToLower.StartsWith("/executemacro=") Then
                                        ' 14 is the length of both "/executemacro=" and
                                        ' "/voicecommand=".
                                        description = options(i).Substring(14)
                                        If (description.StartsWith("""") And description.EndsWith("""")) Then
                                            description = description.Substring(1, description.Length - 2)
                                        End If
                                        options(i) = "/executemacro=" & description
                                    Else
                                        If options(i).ToLower.StartsWith("/voicecommand=") Then
                                            description = options(i).Substring(14)
                                            If (description.StartsWith("""") And description.EndsWith("""")) Then
                                                description = description.Substring(1, description.Length - 2)
                                            End If

                                            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), remip & " executes voicecommand: " & description, Color.LightSkyBlue, "-1", "E", remip & " executes voicecommand!")
                                            options(i) = "/voicecommand=" & description

                                        End If
                                    End If
                                Next i

                                ' The whole array, blanked entries included, is dispatched with
                                ' trigger ID 10 and the caller's address.
                                f.Invoke(New ProcessArgumentsEvent(AddressOf f.ProcessArguments), New Object() {options, 10, remip})

                                ' A getvariable value, or "ERR!", takes priority over the generic
                                ' acknowledgement.
                                If _response = Nothing Then
                                    _response = "Received!"
                                End If
                                flagrcvd = True

                            Else
                                Select Case content.ToLower
                                    Case Else
                                        ' Browser icon requests leave flagrcvd False and get a 404
                                        ' with body "Error!" and no log entry; any other path gets
                                        ' a 200 with "ERR!".
                                        If Not (content.ToLower.StartsWith("/favicon")) And Not (content.ToLower.StartsWith("/apple")) Then
                                            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), remip & " sent malformed content: " & content, Color.LightSkyBlue, "-1", "E", remip & " sent malformed content!")
                                            flagrcvd = True
                                            _response = "ERR!"
                                        End If

                                End Select

                            End If
                    End Select
                    resp.ContentType = "text/plain"
                    ' The status goes out with the headers at the first write and cannot change after it.
                    If Not flagrcvd Then resp.StatusCode = 404
                    ' No branch set a reply, e.g. the icon requests above.
                    If _response = Nothing Then _response = "Error!"
                    Dim breply() As Byte = Text.Encoding.UTF8.GetBytes(_response)
                    ' The length must be set before the first write to the output stream.
                    resp.ContentLength64 = breply.Length
                    ' Allows cross-origin reads only from a page served at this listener's own
                    ' host and port.
                    resp.Headers.Add("Access-Control-Allow-Origin: http://" & Host & ":" & Port)
                    resp.ContentType = "text/plain"
                    resp.OutputStream.Write(breply, 0, breply.Length)

                Case Else
                    resp.StatusCode = 404
            End Select
            resp.Close()
        Catch e As Exception
            'write error in log
            resp.StatusCode = 500

            resp.ContentType = "text/plain"
            Dim breply() As Byte = Text.Encoding.UTF8.GetBytes("Error!")
            resp.ContentLength64 = breply.Length
            resp.OutputStream.Write(breply, 0, breply.Length)

            f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error trying to parse command from " & remip & ": " & content & ", Error: " & e.Message.ToString(), Color.Red, "-1", "E", remip & " sent malformed content!")
        Finally
            resp.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Dispatch is marshalled through f.Invoke with these delegates; the Object array supplies the
    ''' three arguments in order.
    ''' </summary>
    Public Delegate Sub ProcessArgumentsEvent(ByVal [Array] As String(), ByVal TriggerID As Integer, ByVal RemIPAdress As String)
    Public Delegate Sub WriteToLogEvent(ByVal text As String, ByVal color As Color, ByVal tag As String, ByVal sign As String, ByVal statusText As String)
    Public Delegate Function GetVariableEvent(ByVal VariableName As String, ByVal GUIDP As String) As String


    ''' <summary>
    ''' Being Async Sub, the code after each Await may continue on a thread-pool thread rather than
    ''' on _mainLoop.
    ''' </summary>
    Private Async Sub MainLoop()
        ' Counts invalid-address retries; each waits 50 × 100 ms = 5 s, so 60 retries take about 5
        ' minutes.
        Dim es As Integer = 0

        Do
            Try
                Listener.Start()
                f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Started listening on " & Host & ":" & Port, Color.LightSkyBlue, "-1", "i", "")
            Catch e As Exception
                ' 183 is reported as port in use; clearing _keepGoing makes this fatal, and
                ' control falls through to set Aborted and leave.
                If ExceptionContainsErrorCode(e, 183) Then
                    f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error! Port " & Port & " is in use", Color.Red, "-1", "!", "Error starting remote listener")
                    _keepGoing = False
                ElseIf ExceptionContainsErrorCode(e, 1214) Then '1214 for invalid address
                    ' Warns only on the first failure; retries 1 to 59 stay silent, and the 60th
                    ' logs the final error and aborts.
                    If es = 0 Then
                        f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Warning! Address " & Host & ":" & Port & " is not valid! (Automatically retrying for 5 minutes)", Color.Orange, "-1", "!", "Error starting remote listener")
                    ElseIf es >= 60 Then
                        f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error! Address " & Host & ":" & Port & " is not valid! (Giving up after 5 mins...)", Color.Red, "-1", "!", "Error starting remote listener")
                        es = 0
                        Aborted = True
                        Exit Sub
                    End If
                    Try
                        For i = 1 To 50
                            ' Checking every 100 ms lets a shutdown or app close end the retry
                            ' wait quickly.
                            If f.AppIsClosing Or Not _keepGoing Then Aborted = True : Exit Sub 'closes gracefully
                            Threading.Thread.Sleep(100)
                        Next

                    Catch ex As Threading.ThreadInterruptedException
                        Aborted = True
                        Exit Sub
                    End Try
                    es += 1
                    ' Each retry uses a fresh listener with the same prefix.
                    Listener = New Net.HttpListener
                    Listener.Prefixes.Add("http://" & Host & ":" & Port & "/")
                    ' Jumps back to Listener.Start for the next attempt.
                    Continue Do
                ElseIf ExceptionContainsErrorCode(e, 5) Then
                    f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error trying to start listener: Access denied (try start as administrator)!", Color.Red, "-1", "!", "Error starting remote listener")
                    _keepGoing = False
                Else
                    Try
                        f.Invoke(New WriteToLogEvent(AddressOf Main.WriteToLog), "Error trying to start listener on " & Host & ": " & e.Message.ToString(), Color.Red, "-1", "!", "Error starting remote listener")
                    Catch ex As Exception

                    End Try
                    _keepGoing = False
                End If
                Aborted = True
                Exit Do
            End Try
            While _keepGoing
                Try
                    ' The Await stays outside the SyncLock, because VB does not allow Await inside
                    ' one.
                    Dim ctx As Net.HttpListenerContext = Await Listener.GetContextAsync()
                    SyncLock Listener
                        ' Rechecked under the lock because StopWebServer may have run while this
                        ' request was being awaited.
                        If Me._keepGoing Then ProcessRequest(ctx)
                    End SyncLock
                Catch e As Exception
                    Try
                        ' Any failure, whether in accepting or in processing, discards the
                        ' listener before deciding whether to restart.
                        Listener.Close() 'Disposes underlying sockets
                    Catch ex As Exception
                    End Try
                    ' While the server should still run, a new listener is built and Continue Do
                    ' restarts it, logging "Started listening" again.
                    If Me._keepGoing And Not Me.f.AppIsClosing Then
                        Listener = New Net.HttpListener
                        Listener.Prefixes.Add("http://" & Host & ":" & Port & "/")
                        Continue Do
                    Else
                        Aborted = True
                        Exit Do
                    End If
                End Try
            End While
            ' Reached when _keepGoing is cleared between requests without an exception.
            Exit Do
        Loop
    End Sub


End Class
