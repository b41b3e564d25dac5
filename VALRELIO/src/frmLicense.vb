' Shows a license dialog that accepts an email and key, starts or continues a 30-day evaluation,
' or cancels, setting ProgramLicensed and ProgramLicensedUser before closing. On load, EvalTime
' reads a start timestamp kept both in the registry value Active and in a file under local
' application data, writing both on the first run. CheckKey rebuilds the expected key from the
' email whenever the license text changes, and OK is enabled only on a match.
Imports Microsoft.Win32.Registry
Public Class frmLicense

    Private Sub Evaluate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Evaluate.Click
        ProgramLicensed = True
        ProgramLicensedUser = "Evaluation"
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ProgramLicensed = False
        ProgramLicensedUser = ""
        Me.Close()
    End Sub

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        ProgramLicensed = True
        ProgramLicensedUser = Email.Text

        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VALRELIO", "User", Email.Text)
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VALRELIO", "License", License.Text)

        Me.Close()
    End Sub

    Private Sub License_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles License.TextChanged
        'check for valid key here
        If CheckKey(Email.Text, License.Text) Then
            OK.Enabled = True
        Else
            OK.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Builds the expected key from trigonometric mixes of the email's character-code sum, its
    ''' length and its hash, then compares it to keyStr by exact string equality; an empty or
    ''' missing email always fails.
    ''' </summary>
    Function CheckKey(ByVal emailStr As String, ByVal keyStr As String) As Boolean
        Dim scratch As String
        Dim i As Decimal
        Dim accum As Decimal = 0

        If (IsNothing(emailStr) OrElse emailStr.Length = 0) Then Return False

        For i = 0 To emailStr.Length - 1
            accum += Asc(emailStr.Chars(CInt(i)))
        Next

        ' accum is replaced by its cosine, so it lies in -1..1 and serves both as a divisor and as
        ' the third key group.
        accum = Math.Cos(CDbl(accum))

        Dim key_part1 As Decimal = Math.Sin((162 * emailStr.Length - 53) / accum)

        Dim key_part2 As Decimal = Math.Cos(emailStr.GetHashCode())

        Dim key_part3 As Decimal = Math.Sin((key_part2 - key_part1) / accum)

        scratch = FormatKey(key_part1) & "-" & FormatKey(key_part2) _
        & "-" & FormatKey(accum) & "-" & FormatKey(key_part3)

        If scratch = keyStr Then
            CheckKey = True
        Else
            CheckKey = False
        End If
    End Function

    ''' <summary>
    ''' Scales the magnitude by 9999 and truncates, so 0.12345 gives 1234 and 1 gives 9999; the
    ''' pattern pads 87 to "0087", so a key reads like "1234-0087-9999-0450".
    ''' </summary>
    Private Function FormatKey(ByVal value As Decimal) As String
        Return Format(Int(Math.Abs(value) * 9999), "0000")
    End Function

    Private Sub LicenseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Email.Text = ""
        License.Text = ""
        OK.Enabled = False
        Cancel.Enabled = True

        ' On a first run, this call writes both stamps and returns 30.
        If (EvalTime() > 0) Then
            msgLabel.Text = "You have " & EvalTime() & " evaluation day(s) remaining"
            Evaluate.Enabled = True

        Else
            msgLabel.Text = "Your evaluation period has expired"
            Evaluate.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Returns the days left out of 30, clamped at 0, or 0 when the two stamps disagree or only one
    ''' is present.
    ''' </summary>
    Private Function EvalTime() As Integer
        Dim nowTime As DateTime
        nowTime = My.Computer.Clock.GmtTime
        Dim sysstr As String = CStr(nowTime.Ticks)

        Dim regstr As String = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\VALRELIO", "Active", Nothing))
        Dim filename As String = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\valrelio5.lic"
        Dim fileTime As Date
        Dim filestr As String

        If System.IO.File.Exists(filename) Then
            ' A file whose last access time is later than the current UTC time is treated as
            ' absent.
            fileTime = System.IO.File.GetLastAccessTimeUtc(filename)

            If fileTime > nowTime Then
                filestr = Nothing
            Else
                filestr = System.IO.File.ReadAllText(filename)
            End If

        Else
            filestr = Nothing
        End If

        Dim test As Long
        Dim diff As Long
        Dim elapsed_days As Integer

        ' With neither stamp present, both are written with the current ticks, so diff is 0 and 30
        ' days remain.
        If IsNothing(regstr) And IsNothing(filestr) Then
            'first time
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\VALRELIO", "Active", sysstr)
            System.IO.File.WriteAllText(filename, sysstr)
            test = CLng(sysstr)

            diff = nowTime.Ticks - test
            test = CType(Math.Round(diff / (10000000)), Long)
            test = CType(Math.Round(test / 60), Long)
            test = CType(Math.Round(test / 60), Long)
            test = CType(Math.Round(test / 24), Long)
            elapsed_days = CInt(30 - test)

            If elapsed_days < 0 Then elapsed_days = 0

        ElseIf Not IsNothing(regstr) And Not IsNothing(filestr) And regstr = filestr Then
            'evaluation run
            test = CLng(regstr)
            ' Ticks are 100 ns, so dividing by 10,000,000, then 60, 60 and 24 gives days; a stamp
            ' 864,000,000,000 ticks old counts as 1 day, leaving 29.
            diff = nowTime.Ticks - test
            test = CType(Math.Round(diff / (10000000)), Long)
            test = CType(Math.Round(test / 60), Long)
            test = CType(Math.Round(test / 60), Long)
            test = CType(Math.Round(test / 24), Long)
            elapsed_days = CInt(30 - test)

            If elapsed_days < 0 Then elapsed_days = 0

        Else
            elapsed_days = 0

        End If

        Return elapsed_days

    End Function
End Class
