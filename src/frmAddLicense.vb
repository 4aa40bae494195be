''' <summary>
''' Lets a user register a licence by entering a name and a licence number, and stores the outcome
''' in the application settings. The button handler passes both text boxes to LicenseKeyCalculator,
''' which derives the expected key from the name and reports whether the entered number matches it
''' exactly. Two link labels open web pages in the default browser.
''' </summary>
Public Class frmAddLicense
    Private Sub frmAddLicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub lblHelp_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblHelp.LinkClicked
        Process.Start("http://vendor.example/support/")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        'Check License Key
        If LicenseKeyCalculator(txtLicenseName.Text, txtLicenseNumber.Text) = "InvalidLicense" Then
            MsgBox("Der angegebene Lizenschlüssel ist ungültig. Klicken Sie auf ´Hilfe´ falls Sie hier einen Fehler vermuten oder versuchen Sie die Eingabe erneut." & vbNewLine & vbNewLine & "Achten Sie auf Groß- und Kleinschreibung und geben Sie Daten exakt so ein, wie Sie in der Bestellbestätigung ausgewiesen worden sind.", MsgBoxStyle.Information)
            ' A rejected key clears any stored name and number and sets the state back to Trial,
            ' so an earlier valid registration is overwritten too; Save persists the change beyond
            ' this session.
            My.Settings.LicenseName = ""
            My.Settings.LicenseNumber = ""
            My.Settings.License = "Trial"
            My.Settings.Save()
        Else
            MsgBox("Herzlichen Dank für den Kauf einer XcelPack1-Lizenz. Das Produkt ist jetzt lizenziert.", vbOKOnly)
            ' The text is stored exactly as typed, because the comparison is case- and
            ' space-sensitive.
            My.Settings.LicenseName = txtLicenseName.Text
            My.Settings.LicenseNumber = txtLicenseNumber.Text
            My.Settings.License = "Valid"
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Returns the string "ValidLicense" only when CodeToValidate equals the key computed from
    ''' LicenseUser. The key is five hyphen-separated groups.
    ''' </summary>
    Function LicenseKeyCalculator(LicenseUser As String, CodeToValidate As String) As String
        Dim CalculatedCode As String

        ' The length test uses the trimmed name, but the five characters below are taken from the
        ' untrimmed name, so leading spaces become part of the key.
        If Len(Trim(LicenseUser)) < 5 Then
            CalculatedCode = "InvalidKey"
        Else
            ' Take first 5 digits of customer name and transform key code
            Dim LicenseDigit01 As String = Strings.Left(LicenseUser, 1)
            Dim LicenseDigit02 As String = Mid(LicenseUser, 2, 1)
            Dim LicenseDigit03 As String = Mid(LicenseUser, 3, 1)
            Dim LicenseDigit04 As String = Mid(LicenseUser, 4, 1)
            Dim LicenseDigit05 As String = Mid(LicenseUser, 5, 1)

            ' Convert first 5 digits to ascii symbols and calculate new key with substracting length of the name and convert to HEX
            Dim LicenseDigitHex01 As String = Strings.Left(Hex(Asc(LicenseDigit01) - 1 - Len(Trim(LicenseUser))), 3)
            ' Each character's code has its position and the trimmed name length subtracted. That
            ' value is written in hex and cut to its first three characters. For "Alice", 'A'
            ' gives 65-1-5=59, so the hex part is "3B". A negative result produces a long hex
            ' string, which is also cut to three characters.
            Dim LicenseDigitHex02 As String = Strings.Left(Hex(Asc(LicenseDigit02) - 2 - Len(Trim(LicenseUser))), 3)
            Dim LicenseDigitHex03 As String = Strings.Left(Hex(Asc(LicenseDigit03) - 3 - Len(Trim(LicenseUser))), 3)
            Dim LicenseDigitHex04 As String = Strings.Left(Hex(Asc(LicenseDigit04) - 4 - Len(Trim(LicenseUser))), 3)
            Dim LicenseDigitHex05 As String = Strings.Left(Hex(Asc(LicenseDigit05) - 5 - Len(Trim(LicenseUser))), 3)

            ' Set new key by substracting length of the name from original number
            LicenseDigit01 = Strings.Left(Asc(LicenseDigit01) - 1 - Len(Trim(LicenseUser)), 2)
            ' The same value is also kept in decimal, cut to two characters, so 59 stays "59"
            ' while 105 would become "10". For "Alice" the first group is therefore "593B".
            LicenseDigit02 = Strings.Left(Asc(LicenseDigit02) - 2 - Len(Trim(LicenseUser)), 2)
            LicenseDigit03 = Strings.Left(Asc(LicenseDigit03) - 3 - Len(Trim(LicenseUser)), 2)
            LicenseDigit04 = Strings.Left(Asc(LicenseDigit04) - 4 - Len(Trim(LicenseUser)), 2)
            LicenseDigit05 = Strings.Left(Asc(LicenseDigit05) - 5 - Len(Trim(LicenseUser)), 2)

            ' Setting up updated license key
            CalculatedCode = LicenseDigit01 & LicenseDigitHex01 & "-" & LicenseDigit02 & LicenseDigitHex02 & "-" & LicenseDigit03 & LicenseDigitHex03 & "-" & LicenseDigit04 & LicenseDigitHex04 & "-" & LicenseDigit05 & LicenseDigitHex05

        End If

        ' Compare Customer License Code with calculated key
        If CalculatedCode = CodeToValidate Then
            ' The comparison is an exact string match, so case or extra whitespace in the entered
            ' key makes it fail.
            LicenseKeyCalculator = "ValidLicense"
        Else
            LicenseKeyCalculator = "InvalidLicense"
        End If
    End Function

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Process.Start("http://vendor.example/shop/software/")
    End Sub

End Class
