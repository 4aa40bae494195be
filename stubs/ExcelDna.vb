' Stand-in for Excel-DNA (ExcelDna.Integration), which is not served here: only the types and
' members that XcelPack1 uses. The stand-in Excel (Excel.vb) plays the part of the Excel-DNA host.
Namespace ExcelDna.Integration

    Public Interface IExcelAddIn
        Sub AutoOpen()
        Sub AutoClose()
    End Interface

    Public NotInheritable Class ExcelDnaUtil
        ''' <summary>The host's Application object; the stand-in Excel sets it before AutoOpen.</summary>
        Public Shared Property Application As Object
    End Class

    <AttributeUsage(AttributeTargets.Method)>
    Public Class ExcelFunctionAttribute
        Inherits Attribute
        Public Property Description As String
        Public Property Category As String
    End Class

End Namespace
