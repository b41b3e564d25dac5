''' <summary>
''' Fills the About box from the assembly information when the form loads, and the OK button closes
''' it.
''' </summary>
Public NotInheritable Class frmAbout

  Private Sub AboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    ' Set the title of the form.
    Dim applicationTitle As String
    ' If the assembly has no title, the assembly name without its extension is used instead.
    If My.Application.Info.Title <> "" Then
      applicationTitle = My.Application.Info.Title
    Else
      applicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
    End If
    Me.Text = String.Format("About {0}", applicationTitle)
    ' Initialize all of the text displayed on the About Box.
    Me.LabelProductName.Text = My.Application.Info.ProductName
    Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
    Me.LabelCopyright.Text = My.Application.Info.Copyright
    ' The licensee shown comes from the global ProgramLicensedUser, not from assembly information.
    Me.LabelCompanyName.Text = "Licensed to " + ProgramLicensedUser
    Me.TextBoxDescription.Text = My.Application.Info.Description
  End Sub

  Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
    Me.Close()
  End Sub

End Class
