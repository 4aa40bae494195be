Imports Microsoft.Office.Interop
Imports XcelPack1.MyFunctions

''' <summary>
''' The constructor starts the add-in, which downloads the rates from the local ECB server into the
''' fresh folder, so every XRate call here works on that served data.
''' </summary>
Public Class WorksheetTests
    Inherits AddInTest

    Public Sub New()
        Start()
    End Sub

    <Fact>
    Public Sub RateOnADay()
        ' The served EUR to USD rate for that day is 1.1047, and USD to EUR is its inverse rounded
        ' to five places: 1 / 1.1047 = 0.905223…, which rounds to 0.90522.
        Assert.Equal(Math.Round(1 / 1.1047, 5), XRate("USD", "EUR", #8/1/2016#))
    End Sub

    <Fact>
    Public Sub RateRules()
        ' Codes match regardless of case, and equal codes give 1. A day with no rates in the data
        ' gives 0.
        Assert.Equal(1.1047, XRate("EUR", "USD", #8/1/2016#))
        Assert.Equal(1.1047, XRate("eur", "USD", #8/1/2016#))
        Assert.Equal(0.90522, XRate("USD", "eur", #8/1/2016#))
        Assert.Equal(1.30579, XRate("GBP", "USD", #8/1/2016#))
        Assert.Equal(0.00965, XRate("JPY", "CHF", #8/1/2016#))
        Assert.Equal(1.0, XRate("chf", "CHF", #8/1/2016#))
        Assert.Equal(1.0, XRate("CHF", "CHF", #8/1/2016#))
        Assert.Equal(0.0, XRate("USD", "EUR", #7/30/2016#))
    End Sub

    <Fact>
    Public Sub FutureDateGivesZeroAndSaysSo()
        ' A future date gives 0. Its message reaches the status bar only on the next selection
        ' change.
        Assert.Equal(0.0, XRate("USD", "EUR", Date.Today.AddDays(1)))
        App.RaiseSheetSelectionChange(Nothing, New Excel.Range)
        Assert.Equal(" Datum größer als aktuelles Datum.", CStr(App.StatusBar))
    End Sub

    <Fact>
    Public Sub AverageOverAPeriodSkipsDaysWithoutRates()
        ' Days without rates are left out of the mean rather than counted as 0.
        Assert.Equal(0.90353, XRate_AVG("USD", "EUR", #7/29/2016#, #8/2/2016#))
    End Sub

    <Fact>
    Public Sub MonthlyAverage()
        Assert.Equal(0.84445, XRate_AVG_Month("EUR", "GBP", "2016", "8"))
    End Sub

    <Fact>
    Public Sub YearlyAverage()
        Assert.Equal(1.08472, XRate_AVG_Year("EUR", "CHF", "2016"))
    End Sub

    <Fact>
    Public Sub WeeklyAverageFromMondayForSevenDays()
        ' The weekly average comes back as text, so it is compared with a string.
        Assert.Equal("1.11006", XRate_AVG_Week("EUR", "USD", "2016", "31"))
    End Sub

    <Fact>
    Public Sub StatusBarFollowsCalculationAndSelection()
        ' AfterCalculate sets a completion text, and the next selection change replaces it with a
        ' text saying the inputs were correct.
        XRate("USD", "EUR", #8/1/2016#)
        App.RaiseAfterCalculate()
        Assert.Equal("Wechselkursberechnung abgeschlossen.", CStr(App.StatusBar))
        App.RaiseSheetSelectionChange(Nothing, New Excel.Range)
        Assert.Equal(" Eingaben korrekt.", CStr(App.StatusBar))
    End Sub
End Class
