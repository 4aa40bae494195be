Imports System.IO
Imports System.IO.File
Imports System.Net
Imports System.Xml
Imports System.XML.XmlDocument
Imports ExcelDna.Integration


''' <summary>
''' Module fields are shared state: CalculateRate writes the_rate and the_rate_string, and the
''' worksheet functions read the_rate after calling it, so each result depends on the last
''' calculation made.
''' </summary>
Public Module MyFunctions

    ''' <summary>
    ''' Text of the first dated Cube's time attribute, set by GetLastRateDate and shown in the
    ''' download message.
    ''' </summary>
    Public LastDate As String
    Public LastDate_Converted As Date
    Public the_rate_string As String
    Public the_rate As Double
    Public Check_DecimalSeperator As String
    ''' <summary>
    ''' Set True once the culture separator is not "."; nothing here sets it back to False, so it
    ''' stays True for the rest of the session.
    ''' </summary>
    Public ChangeSeperator As Boolean
    ''' <summary>
    ''' Chooses ListRates' mode: True averages every day in the range, False returns the first
    ''' usable day; the averaging functions set it before calling ListRates.
    ''' </summary>
    Public CalcAverage As Boolean
    ''' <summary>
    ''' Parsed rate history filled by Load_XmlFile; ReadRate queries it only while file_loaded is
    ''' True and otherwise answers "Unknown".
    ''' </summary>
    Public the_doc As XmlDocument
    Public file_loaded As Boolean
    ''' <summary>
    ''' Written by ValidateDates on every call and shown in Excel's status bar by the add-in's
    ''' selection handler.
    ''' </summary>
    Public validation_message As String

    ''' <summary>
    ''' Each call replaces the_doc with a new document, so a missing file leaves an empty one and
    ''' file_loaded False; the file name matches the one LoadTheRates writes.
    ''' </summary>
    Public Function Load_XmlFile()
        the_doc = New XmlDocument
        If My.Computer.FileSystem.FileExists(My.Settings.RatePath & "\eurofxref-hist.xml") Then
            the_doc.Load(My.Settings.RatePath & "\eurofxref-hist.xml")
            file_loaded = True
        Else
            MsgBox("Die aktuellen Umrechnungskurse wurden nicht gefunden. Geben Sie =Xcelpack1 in einer beliebigen Zelle ein und korrigieren Sie die Einstellungen.", MsgBoxStyle.Information)
            file_loaded = False
        End If
    End Function

    ''' <summary>
    ''' A date after today returns 0 without a lookup; otherwise CalculateRate fills the shared
    ''' the_rate, which is returned.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Description:="Ein Wechselkurs von einer Quellwährung in eine Zielwährung zu einem bestimmten Datum", Category:="XcelPack1")>
    Public Function XRate(ByVal Origin As String, ByVal Target As String, ByVal DateTemp As Date) As Double
        If ValidateDates(DateTemp) Then
            If ValidatePath() Then
                CalculateRate(Origin, Target, DateTemp)
                Return the_rate
            Else
                MsgBox("Pfad nicht gesetzt! Geben Sie in einer beliebigen Zelle die Formel =XcelPack1 ein und stellen Sie dort den Pfad für das Verzeichnis zum Download der Datenbank ein.", MsgBoxStyle.Information)
            End If
        Else
            Return 0.0
        End If
    End Function

    ''' <summary>
    ''' Both ends must be today or earlier; ListRates then averages the nonzero rates of every day
    ''' in the range, inclusive.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Description:="Zeigt den durschnittlichen Wechselkurs einer Quellwährung in eine Zielwährung für einen angegebenen Zeitraum an", Category:="XcelPack1")>
    Public Function XRate_AVG(ByVal Origin As String, ByVal Target As String, ByVal DateBegin As Date, DateEnd As Date) As Double
        If ValidateDates(DateBegin) Then
            If ValidateDates(DateEnd) Then
                If ValidatePath() Then
                    CalcAverage = True
                    ListRates(Origin, Target, DateBegin, DateEnd)
                    Return the_rate
                Else
                    MsgBox("Pfad nicht gesetzt! Geben Sie in einer beliebigen Zelle die Formel =XcelPack1 ein und stellen Sie dort den Pfad für das Verzeichnis zum Download der Datenbank ein.", MsgBoxStyle.Information)
                End If
            Else
                Return 0.0
            End If
        Else
            Return 0.0
        End If
    End Function

    <ExcelDna.Integration.ExcelFunction(Description:="Zeigt den durschnittlichen Wechselkurs einer Quellwährung in eine Zielwährung für einen angegebenen Zeitraum an", Category:="XcelPack1")>
    Public Function XRate_AVG_Month(ByVal Origin As String, ByVal Target As String, ByVal Year_Temp As String, ByVal Month_Temp As String) As Double
        Dim DateBegin, DateEnd As Date
        Dim DaysInMonth As Integer
        ' The year and month strings are converted implicitly, e.g. "2020" and "2" give 29 days,
        ' so the range runs from "2020-2-01" to "2020-2-29".
        DaysInMonth = Date.DaysInMonth(Year_Temp, Month_Temp)
        DateBegin = Date.Parse(Year_Temp & "-" & Month_Temp & "-01")
        DateEnd = Date.Parse(Year_Temp & "-" & Month_Temp & "-" & DaysInMonth)
        If ValidateDates(DateBegin) Then
            If ValidateDates(DateEnd) Then
                If ValidatePath() Then
                    CalcAverage = True
                    ListRates(Origin, Target, DateBegin, DateEnd)
                    Return the_rate
                Else
                    MsgBox("Pfad nicht gesetzt! Geben Sie in einer beliebigen Zelle die Formel =XcelPack1 ein und stellen Sie dort den Pfad für das Verzeichnis zum Download der Datenbank ein.", MsgBoxStyle.Information)
                End If
            Else
                Return 0.0
            End If
        Else
            Return 0.0
        End If
    End Function

    <ExcelDna.Integration.ExcelFunction(Description:="Zeigt den durschnittlichen Wechselkurs einer Quellwährung in eine Zielwährung für einen angegebenen Zeitraum an", Category:="XcelPack1")>
    Public Function XRate_AVG_Year(ByVal Origin As String, ByVal Target As String, ByVal Year_Temp As String) As Double

        ' For the current year DateEnd is 31 December, which is after today on every other day, so
        ' ValidateDates fails and 0 is returned.
        Dim DateBegin As Date = Date.Parse(Year_Temp & "-01-01")
        Dim DateEnd As Date = Date.Parse(Year_Temp & "-12-31")

        If ValidateDates(DateBegin) Then
            If ValidateDates(DateEnd) Then
                If ValidatePath() Then
                    CalcAverage = True
                    ListRates(Origin, Target, DateBegin, DateEnd)
                    Return the_rate
                Else
                    MsgBox("Pfad nicht gesetzt! Geben Sie in einer beliebigen Zelle die Formel =XcelPack1 ein und stellen Sie dort den Pfad für das Verzeichnis zum Download der Datenbank ein.", MsgBoxStyle.Information)
                End If
            Else
                Return 0.0
            End If
        Else
            Return 0.0
        End If

    End Function

    <ExcelDna.Integration.ExcelFunction(Description:="Zeigt den wöchentlichen, durchschnittlichen Wechselkurs einer Quellwährung in eine Zielwährung für eine angegebene Kalenderwoche an", Category:="XcelPack1")>
    Public Function XRate_AVG_Week(ByVal Origin As String, ByVal Target As String, ByVal YearTemp As String, ByVal WeekTemp As String) As String

        ' The strings are converted to Integer for GetWeekStartDate, and the range spans seven
        ' days, Monday to Sunday.
        Dim DateBegin As Date = GetWeekStartDate(WeekTemp, YearTemp)
        Dim DateEnd As Date = DateBegin.AddDays(6)

        If ValidateDates(DateBegin) Then
            If ValidateDates(DateEnd) Then
                If ValidatePath() Then
                    CalcAverage = True
                    ListRates(Origin, Target, DateBegin, DateEnd)
                    Return the_rate
                Else
                    MsgBox("Pfad nicht gesetzt! Geben Sie in einer beliebigen Zelle die Formel =XcelPack1 ein und stellen Sie dort den Pfad für das Verzeichnis zum Download der Datenbank ein.", MsgBoxStyle.Information)
                End If
            Else
                Return 0
            End If
        Else
            Return 0
        End If

    End Function


    ''' <summary>
    ''' Opens the settings form without waiting for it and returns an empty string, so the formula
    ''' cell shows blank.
    ''' </summary>
    <ExcelDna.Integration.ExcelFunction(Description:="Einstellungen von XCelPack1 festlegen", Category:="XcelPack1")>
    Public Function XcelPack1() As String
        Dim objFrmSettings As New frmSettings
        objFrmSettings.Show()
        Return ""
    End Function

    ''' <summary>
    ''' Checks only that a path string is set, not that the folder exists; when it is empty the
    ''' settings form is shown and the caller gets False.
    ''' </summary>
    Private Function ValidatePath() As Boolean


        Dim objFrmSettings As New frmSettings

        If Len(My.Settings.RatePath) = 0 Then
            objFrmSettings.Show()
            Return False
        Else
            Return True
        End If

    End Function

    Private Function ReadRate_old(the_date As String, the_country As String) As String

        Dim nsmgr As XmlNamespaceManager
        Dim xpath_text As String
        Dim res_node As XmlNode

        nsmgr = New XmlNamespaceManager(the_doc.NameTable)
        nsmgr.AddNamespace("gesmes", "http: //www.gesmes.org/xml/2002-08-01")
        nsmgr.AddNamespace("default", "http://www.ecb.int/vocabulary/2002-08-01/eurofxref")
        xpath_text = "//gesmes:Envelope/default:Cube/default:Cube[@time='" & the_date & "']/default:Cube[@currency='" & UCase(the_country) & "']"
        res_node = the_doc.SelectSingleNode(xpath_text, nsmgr)

        If Not (IsNothing(res_node)) Then
            ReadRate_old = res_node.Attributes("rate").Value
        Else
            ReadRate_old = "Unknown"
        End If

    End Function

    ''' <summary>
    ''' The file stores rates as units of each currency per euro; the XPath picks the day Cube by
    ''' its time attribute, then the child whose currency matches the upper-cased code, using the
    ''' file's namespaces.
    ''' </summary>
    Public Function ReadRate(the_date As String, the_country As String) As String

        Dim nsmgr As XmlNamespaceManager
        Dim xpath_text As String
        Dim res_nodes As XmlNodeList

        Dim Ergebnis As String = ""

        If file_loaded Then
            ' the_date must be yyyy-MM-dd, the form of the time attributes; CalculateRate formats
            ' it that way.
            xpath_text = "//gesmes:Envelope/default:Cube/default:Cube[@time='" & the_date & "']/default:Cube[@currency='" & UCase(the_country) & "']"
            nsmgr = New XmlNamespaceManager(the_doc.NameTable)
            nsmgr.AddNamespace("gesmes", "http://www.gesmes.org/xml/2002-08-01")
            nsmgr.AddNamespace("default", "http://www.ecb.int/vocabulary/2002-08-01/eurofxref")
            res_nodes = the_doc.SelectNodes(xpath_text, nsmgr)
            Dim objNode As XmlElement
            ' If several nodes matched, the last rate read wins; days with no entry, such as
            ' weekends, leave Ergebnis empty and give "Unknown".
            For Each objNode In res_nodes
                Ergebnis = objNode.Attributes("rate").Value
            Next
            If Ergebnis <> "" Then
                ReadRate = Ergebnis
            Else
                ReadRate = "Unknown"
            End If
        Else
            ReadRate = "Unknown"
        End If

    End Function

    ''' <summary>
    ''' Downloads RateUrl plus the file name as text into RatePath and re-reads the last date; it
    ''' does not reload the_doc, which AutoOpen does afterwards with Load_XmlFile.
    ''' </summary>
    Public Function LoadTheRates()
        Dim url_file As String = "eurofxref-hist.xml"
        Dim WC As New System.Net.WebClient()
        Dim objFrmSettings As New frmSettings

        Try
            If Len(Trim(My.Settings.RatePath)) > 0 Then
                If (Directory.Exists(My.Settings.RatePath)) Then

                    ' WriteAllText below gets a relative file name, so the process current
                    ' directory must be the rate folder first.
                    Directory.SetCurrentDirectory(My.Settings.RatePath)
                    ' The URL is plain concatenation, so RateUrl must end with "/" for the file
                    ' name to join correctly.
                    WriteAllText(url_file, WC.DownloadString(My.Settings.RateUrl & url_file))

                    GetLastRateDate()

                    If My.Settings.ShowUpdateMessages Then
                        MsgBox("Die Raten wurden erfolgreich vom Server der Europäischen " _
                           & "Zentralbank übernommen." _
                           & vbCrLf & vbCrLf _
                           & "Letztes verfügbares Datum mit Wechselkursen: " & LastDate, MsgBoxStyle.Information)
                    End If

                Else

                    ' An existing but missing folder and a blank path both open the settings form
                    ' instead of downloading.
                    objFrmSettings.Show()

                End If
            Else

                objFrmSettings.Show()

            End If
        Catch ex As Exception
            MsgBox("Die Wechselkurse konnten nicht geladen werden! " _
                   & "Fehlermeldung: " & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information)
        End Try
    End Function

    ''' <summary>
    ''' Loads its own copy of the file instead of using the_doc; the first dated Cube in document
    ''' order supplies LastDate, and results go to the module fields, not the return value.
    ''' </summary>
    Public Function GetLastRateDate() As String

        Dim doc As New XmlDocument
        Dim res_node As XmlNode
        Dim xpath_text As String
        Dim nsmgr As XmlNamespaceManager

        doc.Load(My.Settings.RatePath & "\eurofxref-hist.xml")

        nsmgr = New XmlNamespaceManager(doc.NameTable)
        nsmgr.AddNamespace("gesmes", "http://www.gesmes.org/xml/2002-08-01")
        nsmgr.AddNamespace("default", "http://www.ecb.int/vocabulary/2002-08-01/eurofxref")
        xpath_text = "//gesmes:Envelope/default:Cube/default:Cube"
        res_node = doc.SelectSingleNode(xpath_text, nsmgr)

        If Not (IsNothing(res_node)) Then
            LastDate = res_node.Attributes("time").Value
            LastDate_Converted = DateTime.Parse(LastDate)
        Else
            LastDate = "Unknown."
        End If
    End Function

    ''' <summary>
    ''' Since all rates are per euro, EUR to X reads X directly, X to EUR is 1/X, and other pairs
    ''' divide target by origin: with USD 1.2 and GBP 0.8, GBP to USD is 1.2/0.8 = 1.5; results are
    ''' rounded to 5 places in the_rate.
    ''' </summary>
    Public Function CalculateRate(the_origin As String, the_target As String, the_date_temp As Date) As Double

        Dim the_origin_rate As Double
        Dim the_target_rate As Double
        Dim TwoRatesError As Boolean
        Dim the_case As String

        ' The file uses "." as decimal point, but CDbl and implicit conversions parse with the
        ' current culture, so under a German culture "1.2345" is rewritten as "1,2345" before
        ' conversion.
        Check_DecimalSeperator = System.Globalization.CultureInfo.CurrentCulture.NumberFormat.CurrencyDecimalSeparator

        If Check_DecimalSeperator <> "." Then
            ChangeSeperator = True
        End If

        ' For a date after today nothing is assigned, so the_rate keeps its previous value; the
        ' callers check dates first with ValidateDates.
        If the_date_temp <= Date.Today Then

            Dim date_yyyy_mm_dd As String = the_date_temp.ToString("yyyy-MM-dd")

            ' Codes are compared without regard to case, so "usd" and "USD" fall into SAME and
            ' yield 1.
            If UCase(the_origin) <> UCase(the_target) Then
                If UCase(the_origin) = "EUR" Then
                    the_case = "EUR_ORIGIN"
                Else
                    If UCase(the_target) = "EUR" Then
                        the_case = "EUR_TARGET"
                    Else
                        the_case = "TWO_RATES"
                    End If
                End If
            Else
                the_case = "SAME"
            End If

            Select Case the_case
                Case "EUR_ORIGIN"
                    the_rate_string = ReadRate(date_yyyy_mm_dd, the_target)
                    If ChangeSeperator Then
                        the_rate_string = Strings.Replace(the_rate_string, ".", Check_DecimalSeperator)
                    End If
                    If the_rate_string <> "Unknown" Then
                        the_rate = Math.Round(CDbl(the_rate_string), 5)
                    Else
                        the_rate = 0
                    End If
                Case "EUR_TARGET"
                    the_rate_string = ReadRate(date_yyyy_mm_dd, the_origin)
                    If ChangeSeperator Then
                        the_rate_string = Strings.Replace(the_rate_string, ".", Check_DecimalSeperator)
                    End If
                    If the_rate_string <> "Unknown" Then
                        ' The string is converted implicitly for the division, e.g. "0.8" per euro
                        ' gives 1.25 euros per unit.
                        the_rate = 1 / the_rate_string
                        the_rate = Math.Round(the_rate, 5)
                    Else
                        the_rate = 0
                    End If
                Case "TWO_RATES"
                    the_rate_string = ReadRate(date_yyyy_mm_dd, the_target)
                    If ChangeSeperator Then
                        the_rate_string = Strings.Replace(the_rate_string, ".", Check_DecimalSeperator)
                    End If
                    If the_rate_string <> "Unknown" Then
                        the_target_rate = the_rate_string
                    Else
                        ' A missing rate on either side sets the flag, so the pair yields 0 rather
                        ' than a ratio with an unset operand.
                        TwoRatesError = True
                    End If
                    the_rate_string = ReadRate(date_yyyy_mm_dd, the_origin)
                    If ChangeSeperator Then
                        the_rate_string = Strings.Replace(the_rate_string, ".", Check_DecimalSeperator)
                    End If
                    If the_rate_string <> "Unknown" Then
                        the_origin_rate = the_rate_string
                    Else
                        TwoRatesError = True
                    End If
                    If Not TwoRatesError Then
                        the_rate = the_target_rate / the_origin_rate
                        the_rate = Math.Round(the_rate, 5)
                    Else
                        the_rate = 0
                    End If
                Case "SAME"
                    ' Both branches give 1; they differ only when the codes differ in case, which
                    ' also writes a console line.
                    If the_origin <> the_target Then
                        Console.WriteLine("The rate is: 1,00000")
                        the_rate = 1
                    Else
                        the_rate = 1
                    End If
            End Select

        End If

    End Function

    ''' <summary>
    ''' Formatting and re-parsing drops any time of day, so the loop steps whole days from begin to
    ''' end inclusive, calling CalculateRate once per day.
    ''' </summary>
    Public Function ListRates(the_origin As String, the_target As String, DateBegin_temp As Date, DateEnd_temp As Date) As Double

        Dim date_begin_yyyy_mm_dd As String = DateBegin_temp.ToString("yyyy-MM-dd")
        Dim date_end_yyyy_mm_dd As String = DateEnd_temp.ToString("yyyy-MM-dd")
        Dim begin_date As Date = Date.Parse(date_begin_yyyy_mm_dd)
        Dim end_date As Date = Date.Parse(date_end_yyyy_mm_dd)
        Dim test_date As Date = begin_date
        Dim Count As Integer = 0
        Dim All_Rates As Double = 0

        Do Until test_date > end_date
            CalculateRate(the_origin, the_target, test_date)
            ' First-hit mode returns the first nonzero rate; a zero day returns 0 at once unless
            ' HideWeekendings is set, in which case the loop moves on to the next day.
            If Not CalcAverage Then
                If the_rate <> 0 Then
                    Return the_rate
                Else
                    If Not My.Settings.HideWeekendings Then
                        Return 0
                    End If
                End If
            Else
                ' Zero rates, such as days missing from the file, are left out: rates 1.1, 0, 1.3
                ' give Count 2 and an average of 1.2.
                If the_rate <> 0 Then
                    Count += 1
                    All_Rates += the_rate
                End If
            End If
            test_date = test_date.AddDays(1)
        Loop

        If CalcAverage Then
            ' With no usable day Count stays 0 and the average is 0 instead of a division by zero.
            the_rate = If(Count > 0, All_Rates / Count, 0)
            the_rate = Math.Round(the_rate, 5)
            ' This is a case-sensitive comparison; the worksheet functions read the_rate rather
            ' than this return value.
            If the_target <> the_origin Then
                Return the_rate
            End If
        End If

    End Function

    ''' <summary>
    ''' Jumps (weekNumber - 1) * 7 days past 1 January, then back to that week's Monday; DayOfWeek
    ''' counts Sunday as 0, so a Sunday moves forward a day: week 1 of 2023 (Sunday 1 January)
    ''' starts on Monday 2 January.
    ''' </summary>
    Private Function GetWeekStartDate(ByVal weekNumber As Integer, ByVal year As Integer) As Date
        Dim myKalenderWoche As Date = New Date(year, 1, 1)
        Dim MyDayInWeek As Date = myKalenderWoche.AddDays((weekNumber - 1) * 7)
        myKalenderWoche = MyDayInWeek.AddDays(-MyDayInWeek.DayOfWeek + 1)
        Return myKalenderWoche
    End Function

    ''' <summary>
    ''' The Object argument is compared late-bound with today, and today itself passes; the status
    ''' text is set as a side effect on each call.
    ''' </summary>
    Public Function ValidateDates(the_date_temp As Object) As Boolean
        If the_date_temp <= Date.Today Then
            ValidateDates = True
            validation_message = " Eingaben korrekt."
        Else
            validation_message = " Datum größer als aktuelles Datum."
            ValidateDates = False
        End If
    End Function

End Module
