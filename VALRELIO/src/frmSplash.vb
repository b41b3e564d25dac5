''' <summary>
''' Splash form with no code of its own; it cannot be inherited.
''' </summary>
Public NotInheritable Class frmSplash

End Class
