Imports Microsoft.Office.Core
Imports ExcelDna.Integration
Imports Microsoft.Office.Interop

''' <summary>
''' Excel-DNA add-in entry class: Excel-DNA calls AutoOpen when Excel loads the add-in, and the
''' Handles clauses below then keep the status bar updated from worksheet events.
''' </summary>
Public Class AddIn
    Implements IExcelAddIn

    ''' <summary>
    ''' WithEvents lets the Handles clauses bind to this instance; nothing fires until AutoOpen
    ''' assigns it from ExcelDnaUtil.
    ''' </summary>
    Private WithEvents Application As Excel.Application
    Private WithEvents Button As CommandBarButton

    ''' <summary>
    ''' The order matters: a blank RatePath is defaulted before LoadTheRates so the download has a
    ''' folder, and Load_XmlFile runs last so it parses the file just written.
    ''' </summary>
    Public Sub AutoOpen() Implements IExcelAddIn.AutoOpen

        Dim StartCounter As Integer

        Application = ExcelDnaUtil.Application

        ' The check uses the count from before the increment, so with 21 stored the notice appears
        ' and reports 22, because the message reads the already saved setting.
        StartCounter = My.Settings.LicenseStart
        My.Settings.LicenseStart = StartCounter + 1
        My.Settings.Save()

        If StartCounter > 20 Then
            If Len(Trim(My.Settings.LicenseNumber)) = 0 Then
                MsgBox("Die Trialversion von XCelPack1 ist abgelaufen. Sie nutzen nun illegal," _
               & " nicht lizensierte Software! XCelPack1 wurde bereits " & My.Settings.LicenseStart & " mal aufgerufen." _
               & " Falls Sie XcelPack1 weiter benutzen wollen, erwerben Sie bitte eine Lizenz auf" _
               & " www.vendor-site.example. Durch Eingabe von =XcelPack1() in einer beliebigen Zelle einer Excelarbeitsmapppe" _
               & " öffnen Sie den Einstellungsdialog und können dort die erworbene Seriennummer eingeben.", MsgBoxStyle.Information)
            End If

        End If

        ' Whitespace-only paths count as unset and are replaced by the user's temp folder, which
        ' is then saved for later sessions.
        If Len(Trim(My.Settings.RatePath)) = 0 Then
            My.Settings.RatePath = My.Computer.FileSystem.SpecialDirectories.Temp
            My.Settings.Save()
        End If

        If My.Settings.AutoUpdates Then
            LoadTheRates()
        End If

        Load_XmlFile()

    End Sub

    Public Sub AutoClose() Implements IExcelAddIn.AutoClose
    End Sub

    ''' <summary>
    ''' Shows whatever ValidateDates wrote last, so the text reflects the most recent worksheet
    ''' function call, not the selected cell.
    ''' </summary>
    Private Sub Application_SheetSelectionChange(Sh As Object, Target As Excel.Range) Handles Application.SheetSelectionChange
        Application.StatusBar = validation_message
    End Sub

    Private Sub Application_SheetCalculate() Handles Application.SheetCalculate
        Application.StatusBar = "Wechselkursberechnung läuft ..."
    End Sub

    Private Sub Application_SheetAfterCalculate() Handles Application.AfterCalculate
        Application.StatusBar = "Wechselkursberechnung abgeschlossen."
    End Sub

End Class
