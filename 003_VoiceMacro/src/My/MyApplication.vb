' Guards the application's lifetime events. At startup it checks, in a fixed order, that the
' program is not running from an archive's temporary folder and that each required library is
' beside the executable, and it cancels startup on the first failure. When another copy is
' launched, its command line is passed to the open main form, and the window is raised only on
' request. Unhandled exceptions first re-check two libraries, then go to a single crash dialog
' whose result decides whether the program keeps running.
Imports System.Reflection
Imports System.IO


Namespace My
Partial Friend Class MyApplication


    ''' <summary>
    ''' Each ElseIf runs only when every earlier check has passed, so the user sees only the first
    ''' problem; setting e.Cancel stops the application from starting.
    ''' </summary>
    Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
        If Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location).Contains("Temp\Rar$") Then
            MsgBox("Error: running out of archive""" + vbCrLf + "Do not run VoiceMacro out of a zip archive, you have to extract the files and run them from a directory", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\Microsoft.Speech.dll") Then
            MsgBox("Error: Can't find ""Microsoft.Speech.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\GlobalHook.dll") Then
            MsgBox("Error: Can't find ""GlobalHook.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\NAudio.dll") Then
            MsgBox("Error: Can't find ""NAudio.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\SharpDX.dll") Then
            MsgBox("Error: Can't find ""SharpDX.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\SharpDX.DirectInput.dll") Then
            MsgBox("Error: Can't find ""SharpDX.DirectInput.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\Plugins\vmAPI.dll") Then
                MsgBox("Error: Can't find ""vmAPI.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro's Plugins folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        ElseIf Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\Microsoft.Win32.TaskScheduler.dll") Then
            MsgBox("Error: Can't find ""Microsoft.Win32.TaskScheduler.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro's Plugins folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.Cancel = True
        Else

        End If
    End Sub

    ''' <summary>
    ''' Runs in the already running instance when the program is launched again. With no arguments
    ''' the window comes forward; otherwise it does only when some argument starts with /showwindow
    ''' in any letter case, e.g. /ShowWindow lowers to a match and ends the scan.
    ''' </summary>
    Private Sub MyApplication_StartupNextInstance(sender As Object, e As ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        Dim bringToForeground As Boolean = False
        If e.CommandLine.Count = 0 Then
            bringToForeground = True
        Else
            For i As Integer = 0 To e.CommandLine.Count - 1
                If e.CommandLine(i).ToLower.StartsWith("/showwindow") Then
                    bringToForeground = True
                    Exit For
                End If
            Next
        End If

        ' The flag is only ever cleared here, so the running window stays where it is unless
        ' showing was asked for.
        If Not bringToForeground Then
            e.BringToForeground = False
        End If

        ' The arguments reach the main form's NewArgs whether or not the window is raised; any
        ' failure, such as no open form named Main, is silently ignored.
        Try
            Dim frm As VoiceMacro.Main = My.Application.OpenForms("Main")
            frm.NewArgs(e)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The library checks come first: if either library is missing, End terminates the program at
    ''' once and the crash dialog never appears.
    ''' </summary>
    Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
        If Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\GlobalHook.dll") Then
            MsgBox("Error: Can't find ""GlobalHook.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.ExitApplication = True
            End
        End If


        If Not File.Exists(Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location) + "\Plugins\vmAPI.dll") Then
            MsgBox("Error: Can't find ""vmAPI.dll""" + vbCrLf + "Make sure this file is present in VoiceMacro root folder and you do not run VoiceMacro out of a zip archive!", MsgBoxStyle.Critical, "VoiceMacro - Error")
            e.ExitApplication = True
            End
        End If

        ' An exception raised while the crash dialog is already open is dropped and the program
        ' keeps running, so a second dialog is not stacked on the first.
        If My.Forms.CrashHandler.Visible Then
            e.ExitApplication = False
            Exit Sub
        End If

        My.Forms.CrashHandler.exc = e.Exception

        Dim stTrace As String = e.Exception.StackTrace

        ' A fixed project-folder prefix is cut from the stack trace's file paths, and ".vb:"
        ' becomes ": " to shorten each frame's location.
        My.Forms.CrashHandler.txtCrashText.Text = "Exception:" + vbCrLf + "   " + e.Exception.Message.ToString + vbCrLf + vbCrLf + "Stacktrace:" + vbCrLf + stTrace.Replace("E:\Data\Visual Studio 2015\Projects\VoiceMacro\VoiceMacro\", "").Replace(".vb:", ": ")

        Dim result As DialogResult = My.Forms.CrashHandler.ShowDialog()

        ' Only Ignore keeps the program running; closing the dialog any other way ends it.
        If result = DialogResult.Ignore Then
            e.ExitApplication = False
        Else
            e.ExitApplication = True

        End If

    End Sub
End Class
End Namespace
