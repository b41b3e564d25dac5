''' <summary>
''' Plain data holder with public fields only; Times(6) gives seven Decimal slots, indexes 0 to 6.
''' </summary>
Public Class PBData
    Public Power As Boolean
    Public Current As Integer
    Public Times(6) As Decimal
    Public TrackCallID As Integer
    Public ButtonState As Byte
    Public RaceStatus As Integer
End Class
