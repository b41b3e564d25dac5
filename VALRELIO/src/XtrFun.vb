''' <summary>
''' Declarations for the native XtrFun.dll. ByRef Double passes an address, so passing an array's
''' first element hands the DLL the start of that array. npts gives the point count.
''' </summary>
Public Class XtrFun

    Declare Function Add42 Lib "XtrFun.dll" _
    Alias "xtf_Add42" (ByRef x As Double) As Double

    ' --- Alias points to the actual function name in the DLL.
    Declare Function Interpolate Lib "XtrFun.dll" _
    Alias "xtf_Interpolate" ( _
    ByRef Xs As Double, _
    ByRef Ys As Double, _
      ByVal npts As Integer, _
      ByVal X As Double, _
      ByRef Y As Double, _
      ByVal Parabolic As Short, _
      ByVal Averaging As Short, _
      ByVal Power As Double) As Integer

    ' --- Alias points to the actual function name in the DLL.
    Declare Function Spline Lib "XtrFun.dll" _
    Alias "xtf_Spline" ( _
    ByRef Xs As Double, _
    ByRef Ys As Double, _
      ByVal npts As Integer, _
      ByVal X As Double, _
      ByRef Y As Double) As Integer


End Class
