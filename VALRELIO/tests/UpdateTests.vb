''' <summary>
''' Builds an empty assembly named VALRELIO with version 99.0, saves it as VALRELIO.exe in a new
''' temp directory, and points VALRELIO_UPDATE_LOCATION at that directory. It then clicks Help &gt;
''' Check for updates, and a timer answers the message box that appears with No, recording its
''' caption.
''' </summary>
Public Class UpdateTests
    ' With the update location holding a newer VALRELIO.exe, Help > Check for updates offers the update
    ' (the offer is declined here, so nothing is copied).
    <Fact>
    Public Sub CheckForUpdatesOffersANewerVersion()
        Dim dir As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "update-" & Guid.NewGuid.ToString)).FullName
        ' The assembly is given only a name and a version and holds no code. Save access lets it
        ' be written into dir.
        Dim ab = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("VALRELIO") With {.Version = New Version(99, 0)}, Reflection.Emit.AssemblyBuilderAccess.Save, dir)
        ab.DefineDynamicModule("VALRELIO", "VALRELIO.exe")
        ab.Save("VALRELIO.exe")
        Dim main As New frmMain
        ' Reading Handle creates the form's window before the menu click.
        Dim h As IntPtr = main.Handle
        Dim caption As String = Nothing
        ' PerformClick does not return until the message box closes, so the answer comes from this
        ' timer, which ticks while the box's modal loop runs.
        Dim answer As New Timer With {.Interval = 100}
        AddHandler answer.Tick, Sub()
                                    ' The box is found by its type name among the open forms,
                                    ' because its class is not public. Ticks before it appears
                                    ' just return.
                                    Dim box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm")
                                    If box Is Nothing Then Exit Sub
                                    caption = box.Text
                                    ' Setting DialogResult closes the box with No, so nothing is
                                    ' copied and PerformClick returns.
                                    box.DialogResult = DialogResult.No
                                End Sub
        Environment.SetEnvironmentVariable("VALRELIO_UPDATE_LOCATION", dir)
        Try
            answer.Start()
            main.UpdateToolStripMenuItem.PerformClick()
            Assert.Equal("Update available", caption)
        Finally
            ' The variable is cleared so that the update location does not carry over into later
            ' tests.
            Environment.SetEnvironmentVariable("VALRELIO_UPDATE_LOCATION", Nothing)
            answer.Dispose()
            main.Dispose()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
