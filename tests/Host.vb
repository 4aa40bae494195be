' What the tests share: the add-in started as the stand-in Excel starts it, on fresh settings, with the
' stand-in ECB server on 127.0.0.1, and answers to the message boxes and prompts that it opens.
Imports System.IO
Imports System.Reflection
Imports ExcelDna.Integration
Imports Microsoft.Office.Interop

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module Host
    Public ReadOnly Settings As Global.XcelPack1.My.MySettings = Global.XcelPack1.My.MySettings.Default
    Public ReadOnly App As New Excel.Application
    Private ReadOnly Server As Process = StartServer()

    Private Function StartServer() As Process
        ' The shell stops the server when the tests end and its standard input closes.
        Dim ecb = Process.Start(New ProcessStartInfo("sh", "-c ""python3 -m http.server 8766 --bind 127.0.0.1 --directory ecb >/dev/null 2>&1 & read x; kill $!""") With {
            .UseShellExecute = False, .RedirectStandardInput = True, .WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory})
        For i = 1 To 50
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", 8766)
                End Using
                Exit For
            Catch ex As Net.Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        Return ecb
    End Function

    ''' <summary>Settings as installed, pointed at the stand-in ECB server, with a new empty rates folder.</summary>
    Public Function FreshSettings() As String
        Settings.Reset()
        Settings.RateUrl = "http://127.0.0.1:8766/"
        Settings.RatePath = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Settings.Save()
        Return Settings.RatePath
    End Function

    ''' <summary>Starts the add-in as the stand-in Excel does; returns the texts of the messages it shows.</summary>
    Public Function Start() As List(Of String)
        ExcelDnaUtil.Application = App
        Return Answering(Sub() Call New Global.XcelPack1.AddIn().AutoOpen())
    End Function

    ''' <summary>Runs action, answering each message box or prompt that it opens (typed goes into a
    ''' prompt); returns the texts of the message boxes.</summary>
    Public Function Answering(action As Action, Optional typed As String = "") As List(Of String)
        Dim texts As New List(Of String)
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToArray()
                        Dim text = box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                        If text IsNot Nothing Then texts.Add(CStr(text.GetValue(box)))
                        For Each entry In box.Controls.OfType(Of TextBox)()
                            entry.Text = typed
                        Next
                        box.AcceptButton.PerformClick()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return texts
    End Function

    ''' <summary>Clicks a link or a label as a user does.</summary>
    Public Sub Click(control As Control)
        Dim link = TryCast(control, LinkLabel)
        If link IsNot Nothing Then
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
        Else
            GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {EventArgs.Empty})
        End If
    End Sub

    ''' <summary>Opens the settings dialog as =XcelPack1() does.</summary>
    Public Function OpenSettings() As Global.XcelPack1.frmSettings
        Global.XcelPack1.MyFunctions.XcelPack1()
        Dim form = Application.OpenForms.OfType(Of Global.XcelPack1.frmSettings)().Single()
        ' What the window manager does when the user brings the dialog to the front; Xvfb has none.
        GetType(Form).GetMethod("OnActivated", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {EventArgs.Empty})
        Return form
    End Function
End Module

''' <summary>Each test begins on fresh settings and closes the forms it leaves open.</summary>
Public MustInherit Class AddInTest
    Implements IDisposable

    Protected ReadOnly RatePath As String = FreshSettings()
    Protected ReadOnly Property Rates As String
        Get
            Return Path.Combine(RatePath, "eurofxref-hist.xml")
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each form In Application.OpenForms.Cast(Of Form)().ToArray()
            form.Close()
        Next
    End Sub
End Class
