''' <summary>
''' Declares the native k8055d.dll entry points that open, search for and close the device and set
''' or clear its digital output channels.
''' </summary>
Public Class K8055
    Declare Function OpenDevice Lib "k8055d.dll" (ByVal CardAddress As Int64) As Int64
    Declare Function SearchDevices Lib "k8055d.dll" () As Integer
    Declare Sub CloseDevice Lib "k8055d.dll" ()
    Declare Function SetDigitalChannel Lib "k8055d.dll" (ByVal Channel As Int64) As Integer
    Declare Function ClearDigitalChannel Lib "k8055d.dll" (ByVal Channel As Int64) As Integer
    Declare Sub ClearAllDigital Lib "k8055d.dll" ()

End Class
