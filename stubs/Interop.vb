' Stand-in for the Office interop assemblies (Microsoft.Office.Interop.Excel, Office core), which are
' not served here: only the types and members that XcelPack1 uses. Excel itself is a host program
' that can't be had; the Application raises its events only when the stand-in Excel (Excel.vb) says so.
Namespace Microsoft.Office.Interop.Excel

    Public Class Range
    End Class

    Public Class Application
        Public Event SheetSelectionChange(Sh As Object, Target As Range)
        Public Event SheetCalculate(Sh As Object)
        Public Event AfterCalculate()

        Public Property StatusBar As Object

        Public Sub RaiseSheetCalculate(Sh As Object)
            RaiseEvent SheetCalculate(Sh)
        End Sub

        Public Sub RaiseAfterCalculate()
            RaiseEvent AfterCalculate()
        End Sub

        Public Sub RaiseSheetSelectionChange(Sh As Object, Target As Range)
            RaiseEvent SheetSelectionChange(Sh, Target)
        End Sub
    End Class

End Namespace

Namespace Microsoft.Office.Core

    Public Class CommandBarButton
    End Class

End Namespace
