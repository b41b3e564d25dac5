' Keeps the option form's light and penalty controls in step with the choices the user makes, and
' lets the user add a custom sound file to a sound list. Choosing a light interface enables or
' disables the seven light inputs and the port selector, and resets out-of-range light values to a
' default sequence. SetLightMinMax is called twice per interface: first to open the range to
' 0..100, then to set the interface's own range, so each default is assigned while the wide range
' is in force. The penalty handlers enable a time input only when its action needs one. The third
' penalty's disqualified box overrides its action and time settings.
Partial Public Class frmOptions
    Inherits System.Windows.Forms.Form

    'Handles the selected index changed event for the light interface
    Private Sub LightInterface_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LightInterface.SelectedIndexChanged
        ' Every light input shares the same range through SetLightMinMax, so each case sets all
        ' seven together.
        Select Case LightInterface.Text
            Case "None", "Arduino"
                Amber.Enabled = False
                Red1.Enabled = False
                Red2.Enabled = False
                Red3.Enabled = False
                Red4.Enabled = False
                Red5.Enabled = False
                Green.Enabled = False
                ' Opening the range to 0..100 lets every input be set to 0 whatever range the
                ' previous interface left behind.
                SetLightMinMax(0, 100)
                Amber.Value = 0
                Red1.Value = 0
                Red2.Value = 0
                Red3.Value = 0
                Red4.Value = 0
                Red5.Value = 0
                Green.Value = 0

                ' Only Arduino uses the port selector; "None" also clears it back to "NONE".
                If LightInterface.Text = "Arduino" Then
                    LightPort.Enabled = True
                Else
                    LightPort.Enabled = False
                    LightPort.SelectedItem = "NONE"
                End If

            Case "Parallel Port"
                Amber.Enabled = True
                Red1.Enabled = True
                Red2.Enabled = True
                Red3.Enabled = True
                Red4.Enabled = True
                Red5.Enabled = True
                Green.Enabled = True
                LightPort.Enabled = False
                LightPort.SelectedItem = "NONE"
                SetLightMinMax(0, 100)
                ' A value already in 2..9 is kept, so a user's pin mapping survives switching back
                ' to this interface. Out-of-range values get defaults in order: after "None",
                ' Amber 0 becomes 2, Red1 becomes 3, and so on up to Green 8.
                If Amber.Value < 2 Or Amber.Value > 9 Then Amber.Value = 2
                If Red1.Value < 2 Or Red1.Value > 9 Then Red1.Value = 3
                If Red2.Value < 2 Or Red2.Value > 9 Then Red2.Value = 4
                If Red3.Value < 2 Or Red3.Value > 9 Then Red3.Value = 5
                If Red4.Value < 2 Or Red4.Value > 9 Then Red4.Value = 6
                If Red5.Value < 2 Or Red5.Value > 9 Then Red5.Value = 7
                If Green.Value < 2 Or Green.Value > 9 Then Green.Value = 8
                SetLightMinMax(2, 9)

            Case "Velleman K8055"
                Amber.Enabled = True
                Red1.Enabled = True
                Red2.Enabled = True
                Red3.Enabled = True
                Red4.Enabled = True
                Red5.Enabled = True
                Green.Enabled = True
                SetLightMinMax(0, 100)
                ' Same pattern with the range 1..8, giving defaults 1 to 7 from Amber to Green.
                ' This case leaves the port selector as it was.
                If Amber.Value < 1 Or Amber.Value > 8 Then Amber.Value = 1
                If Red1.Value < 1 Or Red1.Value > 8 Then Red1.Value = 2
                If Red2.Value < 1 Or Red2.Value > 8 Then Red2.Value = 3
                If Red3.Value < 1 Or Red3.Value > 8 Then Red3.Value = 4
                If Red4.Value < 1 Or Red4.Value > 8 Then Red4.Value = 5
                If Red5.Value < 1 Or Red5.Value > 8 Then Red5.Value = 6
                If Green.Value < 1 Or Green.Value > 8 Then Green.Value = 7
                SetLightMinMax(1, 8)

        End Select

    End Sub

    ''' <summary>
    ''' Works on whichever ComboBox raised the event, so one handler can serve several sound lists.
    ''' </summary>
    Private Sub SoundList_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        'Deals with the situation when we select the "Custom" option
        Dim box As ComboBox = CType(sender, ComboBox)
        If box.Text = "Custom..." Then
            OpenFileDialog.Title = "Locate sound"
            OpenFileDialog.FileName = ""
            OpenFileDialog.Filter = "All Files (*.*)|*.*"
            OpenFileDialog.Multiselect = False
            ' On cancel nothing changes, and the box still shows "Custom...".
            If OpenFileDialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                Dim soundfile As String = OpenFileDialog.FileName
                box.Items.Add(soundfile)
                ' Setting the text to the chosen path can raise this event again, but the path is
                ' not "Custom...", so no second dialog opens.
                box.Text = soundfile
            End If

        End If
    End Sub

    Private Sub ATCEnabled_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ATCEnabled.CheckedChanged
        AutoTrackCallTime.Enabled = ATCEnabled.Checked
    End Sub

    Private Sub Penalty1Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Penalty1Action.SelectedIndexChanged
        ' A drive-through penalty has no time, so its time input is disabled.
        If Penalty1Action.Text = "Drive through" Then
            Penalty1Time.Enabled = False
        Else
            Penalty1Time.Enabled = True
        End If
    End Sub

    Private Sub Penalty2Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Penalty2Action.SelectedIndexChanged
        If Penalty2Action.Text = "Drive through" Then
            Penalty2Time.Enabled = False
        Else
            Penalty2Time.Enabled = True
        End If

    End Sub

    Private Sub Penalty3Type_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Penalty3Action.SelectedIndexChanged
        If Penalty3Action.Text = "Drive through" Then
            Penalty3Time.Enabled = False
        Else
            Penalty3Time.Enabled = True
        End If

    End Sub

    Private Sub Penalty3ActionDisqualified_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Penalty3EffectDisqualified.CheckedChanged
        ' Disqualification replaces every other effect, so the amount, action and time inputs are
        ' all disabled.
        If Penalty3EffectDisqualified.Checked = True Then
            Penalty3EndAmt.Enabled = False
            Penalty3Action.Enabled = False
            Penalty3Time.Enabled = False
        Else
            Penalty3EndAmt.Enabled = True
            Penalty3Action.Enabled = True
            ' The same drive-through rule as Penalty3Type_SelectedIndexChanged is applied again,
            ' because that handler does not run when the box is unchecked.
            Penalty3Time.Enabled = (Penalty3Action.Text <> "Drive through")

        End If
    End Sub

End Class
