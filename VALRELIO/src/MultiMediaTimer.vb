''' <summary>
''' Declares winmm timer calls: timeGetTime reads milliseconds; timeBeginPeriod and timeEndPeriod
''' pair.
''' </summary>
Public Class MultiMediaTimer
	Declare Function timeGetTime Lib "winmm.dll" () As Integer
	Declare Function timeBeginPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
	Declare Function timeEndPeriod Lib "winmm.dll" (ByVal uPeriod As Integer) As Integer
End Class
