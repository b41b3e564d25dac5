Imports System.Data.SqlClient
Imports InTheHand.Net
Imports InTheHand.Net.Bluetooth
Imports InTheHand.Net.Sockets
Imports ARMSoft.FlexibleTreeView
Imports Microsoft.VisualBasic.CompilerServices
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

End Class
