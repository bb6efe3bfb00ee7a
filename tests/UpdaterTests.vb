Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Windows.Forms
Imports Xunit

' 002_xvirusupdate: the updater fetches the installer named by amurl.txt and starts it.
Public Class UpdaterTests
    Private ReadOnly downloaded As String = Path.Combine(Folder, "Xvirus Updater.exe")

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "language"))
        File.WriteAllText(Path.Combine(Folder, "currentlng.dat"), "Test")
        File.WriteAllText(Path.Combine(Folder, "language", "Test.lng"), "[programupd]" & vbCrLf & "erroroccurred=Update failed (test)" & vbCrLf & "rusure_1=Cancel" & vbCrLf & "rusure_2=Cancel the update?" & vbCrLf)
        For Each leftover As String In {downloaded, downloaded & ".args", Path.Combine(Folder, "Xvirus Anti-Malware.exe.args")}
            File.Delete(leftover)
        Next
    End Sub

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
                                                           WaitFor(Function() File.Exists(downloaded & ".args"))
                                                       End Sub)
            Assert.Empty(texts)
            Assert.True(File.Exists(downloaded & ".args"))
            Assert.Equal("-silentupdate", File.ReadAllText(downloaded & ".args"))
            Assert.True(form.IsDisposed)
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AFailingDownloadShowsTheErrorMessage()
        Dim server As Process = StubWithInstaller(Path.Combine(Folder, "stub-upd"), "missing.exe")
        Try
            Dim form As New xvirusupdate.programupd()
            Dim texts As List(Of String) = WithDialogs(Sub()
                                                           form.Show()
                                                           WaitFor(Function() form.IsDisposed)
                                                       End Sub)
            Assert.Equal({"Update failed (test)"}, texts)
            Assert.False(File.Exists(downloaded & ".args"))
        Finally
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CancelAnsweredYesRemovesThePartialFileAndStartsTheProgram()
        File.Copy(Path.Combine(Folder, "Installer.exe"), Path.Combine(Folder, "Xvirus Anti-Malware.exe"), True)
        ' A proxy that names the installer, then sends only the start of it and stalls.
        Dim proxy As New TcpListener(IPAddress.Loopback, 0)
        proxy.Start()
        Dim answers As String() = {"http://updates.example/download/setup.exe", New String("x"c, 65536)}
        Dim serve As New Threading.Thread(Sub()
                                              Try
                                              For Each body As String In answers
                                                  Dim client As TcpClient = proxy.AcceptTcpClient()
                                                  Dim s As NetworkStream = client.GetStream()
                                                  s.Read(New Byte(4095) {}, 0, 4096)
                                                  Dim size As Integer = If(body.Length > 100, 1000000, body.Length)
                                                  Dim reply As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & size & vbCrLf & "Connection: close" & vbCrLf & vbCrLf & body)
                                                  s.Write(reply, 0, reply.Length)
                                              Next
                                              Catch ex As SocketException
                                              End Try
                                          End Sub)
        serve.IsBackground = True
        serve.Start()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:" & CType(proxy.LocalEndpoint, IPEndPoint).Port)
        Try
            Dim form As New xvirusupdate.programupd()
            form.Show()
            Assert.True(WaitFor(Function() File.Exists(downloaded)))
            Dim cancel As Button = CType(form.Controls.Find("Button1", True)(0), Button)
            Dim texts As List(Of String) = WithDialogs(Sub() cancel.PerformClick(), DialogResult.Yes)
            Assert.Equal({"Cancel the update?"}, texts)
            Assert.True(form.IsDisposed)
            Assert.False(File.Exists(downloaded))
            Assert.True(WaitFor(Function() File.Exists(Path.Combine(Folder, "Xvirus Anti-Malware.exe.args"))))
        Finally
            proxy.Stop()
        End Try
    End Sub
End Class
