''' <summary>
''' Exposes port input and output routines from IO.DLL as shared Declare externs, mostly called
''' directly. The two 32-bit routines are private and reached only through wrappers that work in
''' Int64: the output wrapper keeps the low 32 bits before passing them on, and the input wrapper
''' widens the unsigned result so it stays non-negative.
''' </summary>
Public Class PIO
    Public Declare Sub PortOut Lib "IO.DLL" (ByVal Port As Integer, ByVal Data As Byte)
    Public Declare Sub PortWordOut Lib "IO.DLL" (ByVal Port As Integer, ByVal Data As Integer)
    Private Declare Sub PortDWordOut32 Lib "IO.DLL" Alias "PortDWordOut" (ByVal Port As Integer, ByVal Data As UInteger)
    Public Shared Sub PortDWordOut(ByVal Port As Integer, ByVal Data As Int64)
        ' Masking first keeps CUInt in range; for example, -1 becomes &HFFFFFFFF (4294967295)
        ' instead of overflowing, and any bits above 32 are dropped.
        PortDWordOut32(Port, CUInt(Data And &HFFFFFFFFL))
    End Sub
    Public Declare Function PortIn Lib "IO.DLL" (ByVal Port As Integer) As Byte
    Public Declare Function PortWordIn Lib "IO.DLL" (ByVal Port As Integer) As Integer
    Private Declare Function PortDWordIn32 Lib "IO.DLL" Alias "PortDWordIn" (ByVal Port As Integer) As UInteger
    Public Shared Function PortDWordIn(ByVal Port As Integer) As Int64
        ' A UInteger converts to a non-negative Long, so &HFFFFFFFF reads back as 4294967295
        ' rather than -1.
        Return CLng(PortDWordIn32(Port))
    End Function
    Public Declare Sub SetPortBit Lib "IO.DLL" (ByVal Port As Integer, ByVal Bit As Byte)
    Public Declare Sub ClrPortBit Lib "IO.DLL" (ByVal Port As Integer, ByVal Bit As Byte)
    Public Declare Sub NotPortBit Lib "IO.DLL" (ByVal Port As Integer, ByVal Bit As Byte)
    Public Declare Function GetPortBit Lib "IO.DLL" (ByVal Port As Integer, ByVal Bit As Byte) As Boolean
    Public Declare Function RightPortShift Lib "IO.DLL" (ByVal Port As Integer, ByVal Val As Boolean) As Boolean
    Public Declare Function LeftPortShift Lib "IO.DLL" (ByVal Port As Integer, ByVal Val As Boolean) As Boolean
    Public Declare Function IsDriverInstalled Lib "IO.DLL" () As Boolean
End Class
