''' <summary>
''' Runs calls on the thread that owns a wrapped Windows Forms control. Invoke queues the target
''' with its arguments, then Control.Invoke runs ControlInvoke on that thread, which dequeues one
''' queued call and runs it.
''' </summary>
Public Class ControlInvoker
	Private control As System.Windows.Forms.Control

	Private Class MethodCall
		Public invoker As MethodCallInvoker
		Public arguments As Object()

		Public Sub New(ByVal invoker As MethodCallInvoker, ByVal arguments As Object())
			MyBase.New()
			Me.invoker = invoker
			Me.arguments = arguments
		End Sub

    End Class

    ''' <summary>
    ''' Caller threads and the control's thread both use this queue, so every access is under
    ''' SyncLock on it.
    ''' </summary>
    Private argumentInvokeList As New Queue()

	Sub New(ByVal control As System.Windows.Forms.Control)
		MyBase.New()
		Me.control = control
	End Sub

	Sub Invoke(ByVal invoker As MethodCallInvoker, ByVal ParamArray arguments As Object())
        SyncLock argumentInvokeList
            argumentInvokeList.Enqueue(New MethodCall(invoker, arguments))
        End SyncLock
		' Control.Invoke blocks until ControlInvoke returns, and each enqueue here is matched by
		' one dequeue there.
		control.Invoke(New EventHandler(AddressOf ControlInvoke))
	End Sub

	Private Sub ControlInvoke(ByVal sender As Object, ByVal e As EventArgs)
		' Retrieve the next method call from the queue.
		Dim nextMethodCall As MethodCall
		SyncLock argumentInvokeList
			nextMethodCall = DirectCast(argumentInvokeList.Dequeue(), MethodCall)
		End SyncLock
		nextMethodCall.invoker.Invoke(nextMethodCall.arguments)
	End Sub

End Class 'ControlInvoker
