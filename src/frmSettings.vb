''' <summary>
''' Settings window for the rates folder, exchange-rate loading and the license display and reset.
''' The chosen folder is written to My.Settings.RatePath and saved right away, so the rate routines
''' in MyFunctions read it from the settings rather than from the form. The text box is refilled
''' from that setting whenever the window is activated. The license label and serial check read the
''' License, LicenseName and LicenseNumber settings, which a reset returns to their defaults.
''' </summary>
Public Class frmSettings
    'Der Button wählt einen Pfad für die zu verwendenden Banking-Dateien aus
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The path is saved as soon as a folder is picked, even if the window is later closed
        ' without confirming.
        If FolderBrowserDialog1.ShowDialog() = DialogResult.OK Then
            txtRatePath.Text = FolderBrowserDialog1.SelectedPath
            My.Settings.RatePath = txtRatePath.Text
            My.Settings.Save()
        End If
    End Sub

    ''' <summary>
    ''' Runs every time the window regains focus, so a path typed but not yet confirmed is replaced
    ''' by the stored one.
    ''' </summary>
    Private Sub frmSettings_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        txtRatePath.Text = My.Settings.RatePath
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' An empty path clears the stored setting and keeps the window open; otherwise the rates
        ' are reloaded from the new path before closing.
        If txtRatePath.Text <> "" Then
            My.Settings.RatePath = txtRatePath.Text
            My.Settings.Save()
            MyFunctions.LoadTheRates()
            Me.Close()
        Else
            My.Settings.RatePath = ""
            My.Settings.Save()
            MsgBox("Die Pfadangabe ist nicht vollständig oder inkorrekt! Bitte wählen Sie ein Verzeichnis aus.", MsgBoxStyle.Information)
        End If
    End Sub


    Private Sub LinkLabel3_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        MyFunctions.LoadTheRates()
        ' The confirmation appears only when ShowUpdateMessages is False.
        If My.Settings.ShowUpdateMessages = False Then
            MsgBox("Die Raten wurden erfolgreich vom Server der Europäischen Zentralbank übernommen." _
                    & vbNewLine _
                    & vbNewLine _
                    & "Letztes verfügbares Datum mit Wechselkursen: " _
                    & MyFunctions.LastDate, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        ' Refreshes LastDate first so the message shows the date of the rates currently loaded.
        MyFunctions.GetLastRateDate()
        MsgBox("Die aktuell geladenen Wechselkurse sind vom " & MyFunctions.LastDate & ".")
    End Sub

    Private Sub frmSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Only the exact value "Trial" counts as unlicensed; any other value shows the license
        ' name.
        If My.Settings.License = "Trial" Then
            lblLicense.Text = "Nicht lizensierte Testversion."
        Else
            lblLicense.Text = "Lizenziert für " & My.Settings.LicenseName
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Each click opens a new, non-modal license window.
        Dim objFrmAddLicense As New frmAddLicense
        objFrmAddLicense.Show()
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        System.Diagnostics.Process.Start("http://xcelpack1-help.example/code-is-poetry/xcelpack1/")
    End Sub

    Private Sub lblVersion_Click(sender As Object, e As EventArgs) Handles lblVersion.Click
        MsgBox("Version 1.00, August 2016." _
            & vbNewLine _
            & vbNewLine _
            & "Lizenziert für: " & My.Settings.LicenseName _
            & vbNewLine _
            & vbNewLine _
            & "Trial Version Aufrufe: " & My.Settings.LicenseStart, MsgBoxStyle.Information)
        My.Settings.Reset()
        My.Settings.Reload()
    End Sub

    Private Sub LinkLabel4_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        Dim CorrectNumber As String
        CorrectNumber = InputBox("Um XcelPack1 zurückzusetzen müssen Sie Ihre Seriennummer eingeben: ", "Seriennummer notwendig")

        ' Cancel or blank input returns an empty or whitespace string and does nothing; the serial
        ' comparison itself is exact and untrimmed.
        If Len(Trim(CorrectNumber)) > 0 Then
            If CorrectNumber = My.Settings.LicenseNumber Then
                My.Settings.Reset()
                My.Settings.Reload()
            Else
                MsgBox("Die angegebene Seriennummer ist nicht korrekt. Ein Zurücksetzen von Xcelpack ist nur mit der bereits registrierten Seriennummer möglich. Bitte wenden Sie sich ggf. an den Support.", MsgBoxStyle.Information)
            End If
        End If
    End Sub

End Class
