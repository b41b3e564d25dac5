''' <summary>
''' Queue shared between threads; every member locks the queue's SyncRoot, so each call is atomic on
''' its own.
''' </summary>
Public Class ProducerConsumer

	' access to class members is protected
	' by locking the Queue itself
	Private q As Queue = New Queue()
	Public ReadOnly Property Count() As Integer
		Get
			SyncLock q.SyncRoot
				Return q.Count
			End SyncLock
		End Get
	End Property
	Public Sub Produce(ByVal o As Object)

		SyncLock q.SyncRoot

			q.Enqueue(o)

		End SyncLock

	End Sub 'Produce

	''' <summary>
	''' Returns Nothing on an empty queue rather than blocking, so a queued Nothing looks the same
	''' as an empty queue.
	''' </summary>
	Public Function Consume() As Object

		SyncLock q.SyncRoot

			If q.Count = 0 Then
				Return Nothing
			End If

			Return q.Dequeue()

		End SyncLock

	End Function 'Consume
	Public Sub Clear()
		SyncLock q.SyncRoot
			q.Clear()
		End SyncLock
	End Sub 'Clear

End Class 'ProducerConsumer
