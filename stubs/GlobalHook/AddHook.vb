' Stands in for GlobalHook.dll, namespace GlobalHookMonitor: the display-wide (Windows low-level)
' keyboard and mouse hook. Input comes from the whole X display through the RECORD extension
' (XRecordListener.vb). X RECORD only watches, so Handled/SuppressKeyPress cannot swallow a key.
Imports System.Threading
Imports System.Windows.Forms

Namespace GlobalHookMonitor

    ''' <summary>Wheel event; ext is 0 for the vertical wheel, 1 for a scroll left, 2 for a scroll right.</summary>
    Public Delegate Sub MouseWheelExtEventHandler(sender As Object, e As MouseEventArgs, ext As Short)

    ''' <summary>
    ''' Input of the whole display. A handler runs on the SynchronizationContext that was current
    ''' when it was added (synchronously, in the order of the input), or on the hook thread when
    ''' there was none.
    ''' </summary>
    Public NotInheritable Class AddHook
        Private Shared ReadOnly Subscribers As New List(Of Tuple(Of String, [Delegate], SynchronizationContext))

        Public Shared Custom Event KeyDown As KeyEventHandler
            AddHandler(value As KeyEventHandler)
                Subscribe("KeyDown", value)
            End AddHandler
            RemoveHandler(value As KeyEventHandler)
                Unsubscribe("KeyDown", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As KeyEventArgs)
                Raise("KeyDown", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event KeyUp As KeyEventHandler
            AddHandler(value As KeyEventHandler)
                Subscribe("KeyUp", value)
            End AddHandler
            RemoveHandler(value As KeyEventHandler)
                Unsubscribe("KeyUp", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As KeyEventArgs)
                Raise("KeyUp", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event KeyPress As KeyPressEventHandler
            AddHandler(value As KeyPressEventHandler)
                Subscribe("KeyPress", value)
            End AddHandler
            RemoveHandler(value As KeyPressEventHandler)
                Unsubscribe("KeyPress", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As KeyPressEventArgs)
                Raise("KeyPress", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event MouseDown As MouseEventHandler
            AddHandler(value As MouseEventHandler)
                Subscribe("MouseDown", value)
            End AddHandler
            RemoveHandler(value As MouseEventHandler)
                Unsubscribe("MouseDown", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As MouseEventArgs)
                Raise("MouseDown", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event MouseUp As MouseEventHandler
            AddHandler(value As MouseEventHandler)
                Subscribe("MouseUp", value)
            End AddHandler
            RemoveHandler(value As MouseEventHandler)
                Unsubscribe("MouseUp", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As MouseEventArgs)
                Raise("MouseUp", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event MouseMove As MouseEventHandler
            AddHandler(value As MouseEventHandler)
                Subscribe("MouseMove", value)
            End AddHandler
            RemoveHandler(value As MouseEventHandler)
                Unsubscribe("MouseMove", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As MouseEventArgs)
                Raise("MouseMove", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event MouseClick As MouseEventHandler
            AddHandler(value As MouseEventHandler)
                Subscribe("MouseClick", value)
            End AddHandler
            RemoveHandler(value As MouseEventHandler)
                Unsubscribe("MouseClick", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As MouseEventArgs)
                Raise("MouseClick", sender, e)
            End RaiseEvent
        End Event

        Public Shared Custom Event MouseWheel As MouseWheelExtEventHandler
            AddHandler(value As MouseWheelExtEventHandler)
                Subscribe("MouseWheel", value)
            End AddHandler
            RemoveHandler(value As MouseWheelExtEventHandler)
                Unsubscribe("MouseWheel", value)
            End RemoveHandler
            RaiseEvent(sender As Object, e As MouseEventArgs, ext As Short)
                Raise("MouseWheel", sender, e, ext)
            End RaiseEvent
        End Event

        Private Shared Sub Subscribe(kind As String, handler As [Delegate])
            If handler Is Nothing Then Exit Sub
            SyncLock Subscribers
                Subscribers.Add(Tuple.Create(kind, handler, SynchronizationContext.Current))
            End SyncLock
            XRecordListener.Start()
        End Sub

        Private Shared Sub Unsubscribe(kind As String, handler As [Delegate])
            SyncLock Subscribers
                Dim i = Subscribers.FindLastIndex(Function(s) s.Item1 = kind AndAlso s.Item2.Equals(handler))
                If i >= 0 Then Subscribers.RemoveAt(i)
            End SyncLock
        End Sub

        ''' <summary>Calls the handlers of one event; a failing handler does not stop the hook.</summary>
        Friend Shared Sub Raise(kind As String, ParamArray args() As Object)
            Dim targets As Tuple(Of String, [Delegate], SynchronizationContext)()
            SyncLock Subscribers
                targets = Subscribers.FindAll(Function(s) s.Item1 = kind).ToArray()
            End SyncLock
            For Each s In targets
                Try
                    If s.Item3 Is Nothing Then
                        s.Item2.DynamicInvoke(args)
                    Else
                        s.Item3.Send(Sub(state) s.Item2.DynamicInvoke(args), Nothing)
                    End If
                Catch ex As Exception
                End Try
            Next
        End Sub
    End Class

    ''' <summary>
    ''' Set by a hook that was lost so its users attach their handlers again; they reset it. The
    ''' X RECORD listener is not dropped the way a Windows hook can be, so only users set it here.
    ''' </summary>
    Public NotInheritable Class CheckRestartHook
        Public Shared RestartHook As Boolean
    End Class

End Namespace
