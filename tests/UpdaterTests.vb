' Tests that drive the updater form end to end and judge its behaviour by the files it leaves and
' the dialog texts it raises. Each test shows a new form and then polls for an ".args" record,
' which appears only once the installer program has been started, or polls for the form's
' disposal. The constructor runs before every test and clears records left by earlier runs. Two
' tests serve the update from a stub process whose data folder holds amurl.txt. The cancel test
' instead routes web requests through its own local proxy, which stalls partway through the
' download.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

' 002_xvirusupdate: the updater fetches the installer named by amurl.txt and starts it.
Public Class UpdaterTests
    ''' <summary>
    ''' The updater saves the download under this name, so the installer copy started from here
    ''' writes its record to this path plus ".args".
    ''' </summary>
    Private ReadOnly downloaded As String = Path.Combine(Folder, "Xvirus Updater.exe")
    Private ReadOnly main As String = Path.Combine(Folder, "Telvevik Anti-Malware.exe")

    ' The main program writes its language, English by default, for the updater.
    Public Sub New()
        File.WriteAllText(Path.Combine(Folder, "currentlng.dat"), "English")
        ' Later asserts test whether these records exist, so each one is removed first;
        ' File.Delete does not throw when the file is absent.
        For Each leftover As String In {downloaded, downloaded & ".args", main & ".args"}
            File.Delete(leftover)
        Next
    End Sub

    ''' <summary>
    ''' The folders mirror the URL's host and path, and amurl.txt names the file to fetch. Only
    ''' setup.exe is placed there, so any other name points at nothing.
    ''' </summary>
    Private Function StubWithInstaller(data As String, installer As String) As Process
        Dim server As Process = StartStub(data)
        Directory.CreateDirectory(Path.Combine(data, "updates.example", "download"))
        File.WriteAllText(Path.Combine(data, "updates.example", "download", "amurl.txt"), "http://updates.example/download/" & installer)
        File.Copy(Path.Combine(Folder, "Installer.exe"), Path.Combine(data, "updates.example", "download", "setup.exe"))
        Return server
    End Function

    <Fact>
    Public Sub DownloadsTheInstallerAndStartsItSilently()
        Dim server As Process = StubWithInstaller(Path.Combine(Folder, "stub-upd"), "setup.exe")
        Try
            Dim form As New xvirusupdate.programupd()
            ' A failed download would open its error message: answered, it fails the test instead of waiting.
            Dim texts As List(Of String) = WithDialogs(Sub()
                                                           form.Show()
                                                           ' The record exists only after the installer has
                                                           ' run, so the wait ends once the download has
                                                           ' finished and the installer has been started.
                                                           WaitFor(Function() File.Exists(downloaded & ".args"))
                                                       End Sub)
            Assert.Empty(texts)
            Assert.True(File.Exists(downloaded & ".args"))
            ' Installer joins its arguments with spaces, so this exact text means a single
            ' "-silentupdate" argument.
            Assert.Equal("-silentupdate", File.ReadAllText(downloaded & ".args"))
            Assert.True(form.IsDisposed)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AFailingDownloadShowsTheErrorMessage()
        ' No missing.exe is copied, so the download fails.
        Dim server As Process = StubWithInstaller(Path.Combine(Folder, "stub-upd"), "missing.exe")
        Try
            Dim form As New xvirusupdate.programupd()
            Dim texts As List(Of String) = WithDialogs(Sub()
                                                           form.Show()
                                                           WaitFor(Function() form.IsDisposed)
                                                       End Sub)
            Assert.Equal({"An error occurred while downloading the update!"}, texts)
            Assert.False(File.Exists(downloaded & ".args"))
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CancelAnsweredYesRemovesThePartialFileAndStartsTheProgram()
        ' The installer's stand-in takes the main program's place; the tests run on the loaded one,
        ' whose file is put back below.
        File.Move(main, main & ".kept")
        File.Copy(Path.Combine(Folder, "Installer.exe"), main)
        ' A proxy that names the installer, then sends only the start of it and stalls.
        Dim proxy As New TcpListener(IPAddress.Loopback, 0)
        proxy.Start()
        ' Replies go out in order: the first connection gets the installer URL, the second gets
        ' 65536 bytes of the file.
        Dim answers As String() = {"http://updates.example/download/setup.exe", New String("x"c, 65536)}
        Dim serve As New Threading.Thread(Sub()
                                              Try
                                              For Each body As String In answers
                                                  Dim client As TcpClient = proxy.AcceptTcpClient()
                                                  Dim s As NetworkStream = client.GetStream()
                                                  ' Reads the request only to consume it; its contents
                                                  ' are never parsed.
                                                  s.Read(New Byte(4095) {}, 0, 4096)
                                                  ' The 41-character URL is announced at its true
                                                  ' length. The 65536-byte body is announced as
                                                  ' 1000000 bytes, so the client waits for 934464 more
                                                  ' and the download stays partial.
                                                  Dim size As Integer = If(body.Length > 100, 1000000, body.Length)
                                                  Dim reply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & size & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                                                  s.Write(reply, 0, reply.Length)
                                              Next
                                              Catch ex As SocketException
                                              End Try
                                          End Sub)
        serve.IsBackground = True
        serve.Start()
        ' Port 0 lets the system choose a free port, which is read back here. Every WebRequest
        ' then goes to the listener, whatever host it names.
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(proxy.LocalEndpoint, IPEndPoint).Port)
        Try
            Dim form As New xvirusupdate.programupd()
            form.Show()
            ' Waits until the partial file exists, so the cancel happens mid-download.
            Assert.True(WaitFor(Function() File.Exists(downloaded)))
            ' Searches nested controls and takes the first match.
            Dim cancel As Button = CType(form.Controls.Find("Button1", True)(0), Button)
            Dim texts As List(Of String) = WithDialogs(Sub() cancel.PerformClick(), DialogResult.Yes)
            Assert.Equal({"Do you want to cancel the update?"}, texts)
            ' The form closes once the cancelled download has ended.
            Assert.True(WaitFor(Function() form.IsDisposed))
            Assert.False(File.Exists(downloaded))
            Assert.True(WaitFor(Function() File.Exists(main & ".args")))
        Finally
            proxy.Stop()
            ' Removes the copied installer and restores the kept program file under its own name.
            File.Delete(main)
            File.Move(main & ".kept", main)
        End Try
    End Sub
End Class
