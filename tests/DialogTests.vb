Imports System.IO

''' <summary>
''' Each test starts on settings reset by AddInTest, and the constructor starts the add-in the way
''' Excel does, so every dialog opens on an empty rates folder and a reset trial licence.
''' </summary>
Public Class DialogTests
    Inherits AddInTest

    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub OpenSettingsShowsPathAndLicence()
        Dim form = OpenSettings()
        ' After a reset the dialog shows the test's rates folder and the text for an unlicensed
        ' install.
        Assert.Equal(RatePath, form.txtRatePath.Text)
        Assert.Equal("Nicht lizensierte Testversion.", form.lblLicense.Text)
    End Sub

    <Fact>
    Public Sub ChosenFolderIsSavedAtOnce()
        Dim form = OpenSettings()
        Dim chosen = Directory.CreateDirectory(Path.Combine(RatePath, "chosen")).FullName
        form.FolderBrowserDialog1.SelectedPath = chosen
        ' Answering closes whatever Button1 opens. The folder it picked is then saved without Save
        ' being pressed.
        Answering(AddressOf form.Button1.PerformClick)
        Assert.Equal(chosen, form.txtRatePath.Text)
        ' Reload rereads the stored settings, so the check proves the path was written, not just
        ' held in memory.
        Settings.Reload()
        Assert.Equal(chosen, Settings.RatePath)
    End Sub

    <Fact>
    Public Sub SaveDownloadsIntoThePathAndCloses()
        Dim form = OpenSettings()
        Dim target = Directory.CreateDirectory(Path.Combine(RatePath, "saved")).FullName
        form.txtRatePath.Text = target
        ' No message box is shown. The rates file lands in the typed folder and the dialog closes
        ' itself.
        Assert.Empty(Answering(AddressOf form.Button2.PerformClick))
        Assert.True(File.Exists(Path.Combine(target, "eurofxref-hist.xml")))
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub SaveRefusesAnEmptyPath()
        Dim form = OpenSettings()
        form.txtRatePath.Text = ""
        ' An empty path gives exactly one message and leaves the dialog open for correction.
        Assert.StartsWith("Die Pfadangabe ist nicht vollständig", Answering(AddressOf form.Button2.PerformClick).Single())
        Assert.False(form.IsDisposed)
    End Sub

    <Fact>
    Public Sub ManualUpdateTellsTheNewestDate()
        Dim form = OpenSettings()
        ' With the file deleted, LinkLabel3 must fetch it again from the local ECB server, and its
        ' single message ends with the newest date in the served data.
        File.Delete(Rates)
        Assert.EndsWith("Letztes verfügbares Datum mit Wechselkursen: 2016-08-19", Answering(Sub() Click(form.LinkLabel3)).Single())
        Assert.True(File.Exists(Rates))
    End Sub

    <Fact>
    Public Sub StatusTellsTheDateOfTheRates()
        Dim form = OpenSettings()
        Assert.Equal("Die aktuell geladenen Wechselkurse sind vom 2016-08-19.", Answering(Sub() Click(form.LinkLabel2)).Single())
    End Sub

    <Fact>
    Public Sub OptionsFollowTheCheckBoxes()
        Dim form = OpenSettings()
        form.chkAutoUpdates.Checked = False
        form.CheckBox1.Checked = True
        ' Unticking the box changes the setting in memory at once. Button2 then saves both
        ' options, which survive a Reload.
        Assert.False(Settings.AutoUpdates)
        Assert.StartsWith("Die Raten wurden erfolgreich", Answering(AddressOf form.Button2.PerformClick).Single())
        Settings.Reload()
        Assert.False(Settings.AutoUpdates)
        Assert.True(Settings.ShowUpdateMessages)
    End Sub

    <Fact>
    Public Sub ResetTakesOnlyTheRegisteredSerialNumber()
        Settings.LicenseNumber = "registered-number"
        Settings.LicenseStart = 5
        Settings.Save()
        Dim form = OpenSettings()
        ' LinkLabel4 asks for the serial number and Answering types the given text. Empty input is
        ' dropped silently. A leading space fails the comparison and leaves the start count at 5.
        ' Only the exact number resets the count to 0 and clears the number.
        Assert.Empty(Answering(Sub() Click(form.LinkLabel4), ""))
        Assert.StartsWith("Die angegebene Seriennummer ist nicht korrekt", Answering(Sub() Click(form.LinkLabel4), " registered-number").Single())
        Assert.Equal(5, Settings.LicenseStart)
        Assert.Empty(Answering(Sub() Click(form.LinkLabel4), "registered-number"))
        Assert.Equal(0, Settings.LicenseStart)
        Assert.Equal("", Settings.LicenseNumber)
    End Sub

    <Fact>
    Public Sub VersionTellsTheStartsThenResets()
        Settings.LicenseStart = 7
        Settings.Save()
        Dim form = OpenSettings()
        ' One message shows the version and the trial start count. Showing it resets the count to
        ' 0.
        Dim text = Answering(Sub() Click(form.lblVersion)).Single()
        Assert.StartsWith("Version 1.00, August 2016.", text)
        Assert.EndsWith("Trial Version Aufrufe: 7", text)
        Assert.Equal(0, Settings.LicenseStart)
    End Sub

    <Fact>
    Public Sub WrongLicenceKeyIsRefused()
        Dim form = OpenSettings()
        form.Button3.PerformClick()
        ' Button3 returns while the licence form is still open, so the form is looked up among the
        ' open forms.
        Dim licence = Application.OpenForms.OfType(Of XcelPack1.frmAddLicense)().Single()
        licence.txtLicenseName.Text = "Erika Mustermann"
        licence.txtLicenseNumber.Text = "12345-67890"
        ' A key that does not match is refused with one message, and the licence settings keep
        ' their reset values.
        Assert.StartsWith("Der angegebene Lizenschlüssel ist ungültig", Answering(AddressOf licence.Button1.PerformClick).Single())
        Assert.Equal("Trial", Settings.License)
        Assert.Equal("", Settings.LicenseName)
        Assert.Equal("", Settings.LicenseNumber)
    End Sub

    <Fact>
    Public Sub LicenceKeyRules()
        Dim licence As New XcelPack1.frmAddLicense
        ' LicenseKeyCalculator is called without showing the form and returns the text
        ' InvalidLicense for both inputs.
        Assert.Equal("InvalidLicense", licence.LicenseKeyCalculator("Eva", "12345"))
        Assert.Equal("InvalidLicense", licence.LicenseKeyCalculator("Erika Mustermann", "12345-67890"))
    End Sub
End Class
