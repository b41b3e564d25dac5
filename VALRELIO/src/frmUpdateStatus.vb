''' <summary>
''' Status form whose Hide button hides it without closing it, so it can be shown again.
''' </summary>
Public Class frmUpdateStatus

    Private Sub HideBtn_Click(sender As System.Object, e As System.EventArgs) Handles HideBtn.Click
        Me.Hide()
    End Sub

End Class
