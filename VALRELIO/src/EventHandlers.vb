''' <summary>
''' Handles car sensor hits, pit sensor signals and powerbase data packets, and updates the shared
''' car and race state (MyCars, MyRace, MyPB). Each handler first looks for the open frmMain and
''' returns if it is not open. When called off the UI thread, a handler posts itself back to that
''' form with BeginInvoke and returns at once. The repeated call then runs on the UI thread, takes
''' the Else branch and does the work, so car and race objects are only changed on that thread.
''' </summary>
Module EventHandlers
  Private Delegate Sub LocatorDataReceivedInvoker(ByVal CarID As Integer, ByVal SensorID As Integer)
  Private Delegate Sub PitDataReceivedInvoker(ByVal CarID As Integer)

  Public Sub LocatorDataReceived(ByVal CarID As Integer, ByVal SensorID As Integer)
    Dim myForm As frmMain = CType(Application.OpenForms("frmMain"), frmMain)
    If myForm Is Nothing Then
      Exit Sub
    ElseIf myForm.InvokeRequired Then
      ' BeginInvoke does not wait, so the caller goes on before the lap or pit change is applied.
      myForm.BeginInvoke(New LocatorDataReceivedInvoker(AddressOf LocatorDataReceived), CarID, SensorID)
    Else
      Dim c As Car = MyCars(CarID)
      c.Active(True)
      Select Case MyLocators(SensorID)
        Case LocatorTypes.StartFinish
          c.Pitlane = False
          ' The race end check runs only when AddLap returns True for this lap.
          If c.AddLap(MyPB.ClockTime) Then
            MyRace.CheckForEnd()
          End If
        Case LocatorTypes.PitIn
          c.Pitlane = True
        Case LocatorTypes.PitOut
          c.Pitlane = False
        ' A sector hit only marks the car active and changes no lap or pit state.
        Case LocatorTypes.Sector
      End Select
    End If
  End Sub
  Public Sub PitDataReceived(ByVal CarID As Integer)
    Dim myForm As frmMain = CType(Application.OpenForms("frmMain"), frmMain)
    If myForm Is Nothing Then
      Exit Sub
    ElseIf myForm.InvokeRequired Then
      myForm.BeginInvoke(New PitDataReceivedInvoker(AddressOf PitDataReceived), CarID)
    Else
      Dim c As Car = MyCars(CarID)
      c.Active(True)
      ' Entry/exit pit types use one sensor, so each pass flips the pit flag. Entry-only types
      ' just set it, and a later start/finish hit or powerbase lap clears it.
      Select Case MyPit.PitType
        Case PitBase.PitTypeValues.PitEntryExitAfterSF, PitBase.PitTypeValues.PitEntryExitBeforeSF
          If c.Pitlane = False Then
            c.Pitlane = True
          Else
            c.Pitlane = False
          End If
        Case PitBase.PitTypeValues.PitEntryOnlyBeforeSF, PitBase.PitTypeValues.PitEntryOnlyAfterSF, PitBase.PitTypeValues.PitEntryOnlyUsingSF
          c.Pitlane = True
      End Select
    End If
  End Sub
  Public Sub PBDataReceived()
    Dim myForm As frmMain = CType(Application.OpenForms("frmMain"), frmMain)
    If myForm Is Nothing Then
      Exit Sub
    ElseIf myForm.InvokeRequired Then
      myForm.BeginInvoke(New MethodInvoker(AddressOf PBDataReceived))
    Else
      Dim endrace As Boolean = False
      Dim PB As PBData = MyPB.GetData()
      ' If GetData returns Nothing, the packet is dropped and no state changes.
      If PB Is Nothing Then Exit Sub
      If MyPB.PBType = Powerbase.PowerbaseType.PBPro Then
        ' Each status code moves the race on only from the expected earlier state, so repeated
        ' packets with the same code change nothing.
        Select Case PB.RaceStatus
          Case 0
            If MyRace.Status = Race.StatusValues.Ended Then MyRace.Status = Race.StatusValues.FreePractice
          Case 5
            If MyRace.Status = Race.StatusValues.FreePractice Then MyRace.Status = Race.StatusValues.Starting
          Case 4
            If MyRace.Status = Race.StatusValues.Starting Then MyRace.Status = Race.StatusValues.Running
          Case 9
            If MyRace.Status = Race.StatusValues.Running Or MyRace.Status = Race.StatusValues.LeaderFinished Then MyRace.Status = Race.StatusValues.Ending
        End Select
        If PB.TrackCallID > 0 Then
          ' A call is raised only when none is active, so a car's penalty is counted once per
          ' call, not once per packet.
          If Not MyRace.TrackCall Then
            If (PB.TrackCallID >= 1) And (PB.TrackCallID <= 6) Then
              MyRace.TrackCall(MyCars(PB.TrackCallID)) = True
              MyCars(PB.TrackCallID).PenaltyCount += 1
            Else
              MyRace.TrackCall() = True
            End If
          End If
        Else
          MyRace.TrackCall() = False
        End If

      End If
      ' Times slots 0 to 5 belong to car IDs 1 to 6. For example, slot 2 updates MyCars(3).
      For i As Integer = 0 To 5
        If PB.Times(i) > 0 Then 'Just need to check for at least one valid record then go for it
          Dim c As Car = MyCars(i + 1)
          c.Active(True)
          c.Pitlane = False
          If MyRace.IsRunning(c) Then
            If c.AddLap(PB.Times(i)) Then
              endrace = True
            End If
          End If
          If MySettings.CarPerformance Then
            PbPro.SetThrottleMap(MyPB, c)
          End If
        End If
      Next

      ' The end check runs once, after all six slots have been handled.
      If endrace Then MyRace.CheckForEnd()
    End If

  End Sub

End Module
