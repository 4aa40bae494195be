Imports System.IO
Imports XcelPack1.MyFunctions

Public Class StartTests
    Inherits AddInTest

    <Fact>
    Public Sub FirstStartCountsTakesTheTempFolderAndLoadsTheRates()
        ' An empty RatePath makes AutoOpen take the temp folder, save it and count the start as 1.
        ' file_loaded is cleared first so that the load can be observed.
        Settings.RatePath = ""
        Settings.Save()
        file_loaded = False
        Assert.Empty(Start())
        Assert.Equal(0.90522, XRate("USD", "EUR", #8/1/2016#))
        Settings.Reload()
        Assert.Equal(1, Settings.LicenseStart)
        Assert.Equal(Path.GetTempPath().TrimEnd("/"c), Settings.RatePath.TrimEnd("/"c))
    End Sub

    <Fact>
    Public Sub LaterStartDownloadsAndLoadsTheRates()
        Assert.Empty(Start())
        Assert.True(File.Exists(Rates))
        Assert.True(file_loaded)
    End Sub

    <Fact>
    Public Sub StartWithoutRatesSaysSo()
        Settings.AutoUpdates = False
        Settings.Save()
        ' With updates off and an empty folder, no rates are found, one message says so, and XRate
        ' returns 0.
        Assert.StartsWith("Die aktuellen Umrechnungskurse wurden nicht gefunden", Start().Single())
        Assert.Equal(0.0, XRate("USD", "EUR", #8/1/2016#))
    End Sub

    <Fact>
    Public Sub TrialNoticeAfterTwentyStarts()
        Settings.LicenseStart = 20
        Settings.Save()
        Assert.Empty(Start())
        ' From a count of 20 the first start is silent and the second shows the expiry notice.
        Assert.StartsWith("Die Trialversion von XCelPack1 ist abgelaufen", Start().Single())
    End Sub
End Class
