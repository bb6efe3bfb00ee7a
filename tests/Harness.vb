Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Xunit

' The programs share one folder, the registry and the display: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' What the tests share: the programs' folder, the stub server, and answering the dialogs a job opens.
Public Module Harness
    ' The runner runs from the tests' output folder, so this is the programs' Application.StartupPath.
    Public ReadOnly Folder As String = Application.StartupPath

    ' Starts the stub server over a fresh data folder and routes the programs' web calls to it.
    Public Function StartStub(data As String) As Process
        If Directory.Exists(data) Then Directory.Delete(data, True)
        Directory.CreateDirectory(data)
        Dim probe As New Sockets.TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, IPEndPoint).Port
        probe.Stop()
        Dim server As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Folder, "StubServer.exe") & """ " & port & " """ & data & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        server.StandardOutput.ReadLine()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & port)
        Return server
    End Function

    ' Runs the job while a timer answers each modal dialog that opens: answer gets the dialog and its
    ' text and says how it is closed. Returns the texts of the dialogs that opened.
    Public Function WithDialogs(job As Action, Optional answer As DialogResult = DialogResult.OK) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                       If f.Modal Then
                                           Dim body = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                           texts.Add(If(body Is Nothing, f.Name, CStr(body.GetValue(f))))
                                           f.DialogResult = answer
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            job()
        Finally
            timer.Dispose()
        End Try
        Return texts
    End Function

    ' Runs a job that ends in Application.Exit on a thread of its own, whose message queue takes the
    ' quit message, so that the next modal loop of the tests' own thread is not ended by it.
    Public Sub OnOwnThread(job As Action)
        Dim thread As New Threading.Thread(Sub() job())
        thread.SetApartmentState(Threading.ApartmentState.STA)
        thread.Start()
        thread.Join()
    End Sub

    ' A click as the user makes it: the control's Click event, through the form's Handles clauses.
    Public Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Runs an event handler by its name, as its control would.
    Public Sub Handler(target As Object, name As String)
        target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).Invoke(target, {Nothing, EventArgs.Empty})
    End Sub

    ' Raises the component's event as the user or the clock does, through the form's Handles clauses.
    Public Sub Raise(c As Object, onEvent As String, Optional e As EventArgs = Nothing)
        e = If(e, EventArgs.Empty)
        c.GetType().GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {e.GetType()}, Nothing).Invoke(c, {e})
    End Sub

    Public Function Md5Of(p As String) As String
        Using m = System.Security.Cryptography.MD5.Create(), s = File.OpenRead(p)
            Return BitConverter.ToString(m.ComputeHash(s)).Replace("-", "")
        End Using
    End Function

    ' Lets the UI thread handle its messages until the condition holds or the time is up.
    Public Function WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 20) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Return condition()
    End Function
End Module
