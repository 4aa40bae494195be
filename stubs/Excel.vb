' Stand-in Excel: a small host program that plays Excel and Excel-DNA for an add-in, since neither can
' be had here. It loads the add-in given as its argument, hands out its Application object, calls
' AutoOpen on each IExcelAddIn class, then evaluates formulas read from standard input, one a line,
' as typed into a cell: =NAME(arg;arg;...), text quoted or bare, dates as yyyy-mm-dd. It prints the
' value and the status bar after SheetCalculate, AfterCalculate and SheetSelectionChange. A WinForms
' message loop runs meanwhile, so the add-in's dialogs can be used; AutoClose is called at the end of
' input.
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Threading
Imports ExcelDna.Integration
Imports Microsoft.Office.Interop

Module Program
    Private ReadOnly Host As New Excel.Application
    Private ReadOnly Functions As New Dictionary(Of String, MethodInfo)(StringComparer.OrdinalIgnoreCase)

    <STAThread>
    Sub Main(args As String())
        Dim addIns As New List(Of IExcelAddIn)
        ExcelDnaUtil.Application = Host
        For Each t In Assembly.LoadFrom(args(0)).GetTypes()
            If GetType(IExcelAddIn).IsAssignableFrom(t) AndAlso Not t.IsAbstract Then addIns.Add(Activator.CreateInstance(t))
            For Each f In t.GetMethods(BindingFlags.Public Or BindingFlags.Static)
                If f.IsDefined(GetType(ExcelFunctionAttribute), False) Then Functions(f.Name) = f
            Next
        Next
        For Each a In addIns
            a.AutoOpen()
        Next

        Dim context As New WindowsFormsSynchronizationContext()
        Dim reader As New Thread(
            Sub()
                Dim line = Console.ReadLine()
                Do While line IsNot Nothing
                    Dim formula = line
                    context.Send(Sub() Evaluate(formula), Nothing)
                    line = Console.ReadLine()
                Loop
                context.Post(Sub() Application.ExitThread(), Nothing)
            End Sub) With {.IsBackground = True}
        reader.Start()
        Application.Run()

        For Each a In addIns
            a.AutoClose()
        Next
    End Sub

    Private Sub Evaluate(formula As String)
        Dim call_ = Regex.Match(formula.Trim(), "^=\s*(\w+)\s*\((.*)\)$")
        If Not call_.Success OrElse Not Functions.ContainsKey(call_.Groups(1).Value) Then
            If formula.Trim() <> "" Then Console.WriteLine("#NAME?")
            Return
        End If
        Dim f = Functions(call_.Groups(1).Value)
        Dim params = f.GetParameters()
        Dim texts = If(call_.Groups(2).Value.Trim() = "", New String() {}, call_.Groups(2).Value.Split(";"c))
        Try
            Dim values(params.Length - 1) As Object
            For i = 0 To params.Length - 1
                values(i) = CTypeDynamic(texts(i).Trim().Trim(""""c), params(i).ParameterType)
            Next
            Console.WriteLine(f.Invoke(Nothing, values))
        Catch ex As Exception
            Console.WriteLine("#VALUE!")
            Return
        End Try
        Host.RaiseSheetCalculate(Nothing)
        Console.WriteLine("Statusleiste: " & CStr(Host.StatusBar))
        Host.RaiseAfterCalculate()
        Console.WriteLine("Statusleiste: " & CStr(Host.StatusBar))
        Host.RaiseSheetSelectionChange(Nothing, New Excel.Range())
        Console.WriteLine("Statusleiste: " & CStr(Host.StatusBar))
    End Sub
End Module
