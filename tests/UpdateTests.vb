Imports System.IO
Imports System.Net
Imports System.Windows.Forms
Imports Xunit

' 004_PrivoLix: Form1 updates its nine lists from the stub server's database folder.
<Collection("programs")>
Public Class UpdateTests
    Implements IDisposable

    ' Local list, version file on the server, version setting: in the order checkupdate checks them.
    Private Shared ReadOnly Lists As String() = {"viruslist", "dailylist", "heurlist", "heurblist", "whitelist", "dailywl", "reglist", "malvendor", "complist"}
    Private Shared ReadOnly Versions As String() = {"maindb", "dailydb", "heurdb", "heurdb2", "wv", "dailywv", "rv", "vendornumber", "compv"}
    Private Shared ReadOnly Keys As String() = {"maindb", "dailydb", "heurlist", "heurlist2", "whitelist", "whitelist2", "reglist", "malvendor", "complist"}
    Private Shared ReadOnly Others As String() = {"update", "updatelog", "automode", "passwordset", "first", "ls", "lang"}
    Private Shared ReadOnly Settings As PrivoLix.My.MySettings = PrivoLix.My.MySettings.Default

    Private ReadOnly data As String = Path.Combine(Folder, "stub-update")
    Private ReadOnly database As String = Path.Combine(Folder, "database")
    Private ReadOnly server As Process
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly kept As New Dictionary(Of String, Byte())
    Private form As PrivoLix.Form1

    Public Sub New()
        For Each key As String In Keys.Concat(Others)
            saved(key) = Settings(key)
        Next
        Directory.CreateDirectory(database)
        For Each list As String In Lists
            If File.Exists(Db(list)) Then kept(list) = File.ReadAllBytes(Db(list))
        Next
        server = StartStub(data)
        Directory.CreateDirectory(Path.Combine(data, "cloud.avvendor.example", "database"))
        For i As Integer = 0 To 8
            Settings(Keys(i)) = "1"
            Serve(Versions(i) & ".txt", "1")
            Serve(Lists(i) & ".xdb", Content("new", Lists(i)))
            File.WriteAllText(Db(Lists(i)), Content("old", Lists(i)))
        Next
        Settings("update") = False
        Settings("updatelog") = False
        Settings("automode") = False
        Settings("passwordset") = False
        Settings("first") = False
        Settings("lang") = "English"
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
        server.Kill()
        For Each key As String In saved.Keys
            Settings(key) = saved(key)
        Next
        Settings.Save()
        For Each list As String In Lists
            File.Delete(Db(list))
            If kept.ContainsKey(list) Then File.WriteAllBytes(Db(list), kept(list))
        Next
        Directory.Delete(data, True)
    End Sub

    Private Function Db(list As String) As String
        Return Path.Combine(database, list & ".xdb")
    End Function

    Private Shared Function Content(age As String, list As String) As String
        Return String.Join(vbCrLf, Enumerable.Range(1, 8).Select(Function(n) age & " " & list & " entry " & n)) & vbCrLf
    End Function

    Private Sub Serve(name As String, text As String)
        File.WriteAllText(Path.Combine(data, "cloud.avvendor.example", "database", name), text)
    End Sub

    Private Function Fetches() As Integer
        Return File.ReadAllLines(Path.Combine(data, "requests.log")).Count(Function(l) l.EndsWith(".xdb "))
    End Function

    Private Function Open() As Button
        form = New PrivoLix.Form1()
        form.Show()
        Return form.Button5
    End Function

    Private Function Shown(Of T As Form)() As Boolean
        Return Application.OpenForms.OfType(Of T).Any()
    End Function

    <Fact>
    Public Sub UpdateButtonFetchesTheChangedListsThenFindsAllCurrent()
        Serve("maindb.txt", "2")
        Serve("heurdb.txt", "3")
        Settings("updatelog") = True
        Dim button As Button = Open()
        Dim started As Date = Now

        button.PerformClick()

        Assert.True(WaitFor(Function() button.Text = "UPDATE" AndAlso Shown(Of PrivoLix.Updated)()))
        Assert.Equal(Content("new", "viruslist"), File.ReadAllText(Db("viruslist")))
        Assert.Equal(Content("new", "heurlist"), File.ReadAllText(Db("heurlist")))
        Assert.Equal(Content("old", "dailylist"), File.ReadAllText(Db("dailylist")))
        ' The scanner's list is reloaded from the new file.
        Assert.Contains("new viruslist entry 1", form.md5s)
        Assert.False(File.Exists(Path.Combine(database, "viruslist2.xdb")))
        Assert.Equal("2", Settings("maindb"))
        Assert.Equal("3", Settings("heurlist"))
        Assert.Equal("1", Settings("dailydb"))
        Assert.Equal(2, Fetches())
        ' The update log sums the nine versions: 2 + 3 + seven lists at 1.
        Dim log As String = Directory.GetFiles(Path.Combine(Folder, "logs"), "updatelog*").OrderBy(Function(l) File.GetLastWriteTime(l)).Last()
        Assert.Contains(File.ReadAllLines(log), Function(l) l.EndsWith(" 12"))
        Assert.True(CDate(Settings("ls")) >= started.AddSeconds(-1))

        button.PerformClick()

        Assert.True(WaitFor(Function() button.Text = "UPDATE" AndAlso Shown(Of PrivoLix.msgb)()))
        Assert.Equal(2, Fetches())
        File.Delete(log)
    End Sub

    <Fact>
    Public Sub UpdateAtStartAndTheAutomaticUpdateFetchNewLists()
        Serve("maindb.txt", "2")
        Settings("update") = True

        Dim button As Button = Open()

        ' The update at start runs beside the rest of Form1_Load: on a busy machine it takes longer.
        Assert.True(WaitFor(Function() button.Text = "UPDATE" AndAlso Shown(Of PrivoLix.Updated)(), 60))
        Assert.Equal(Content("new", "viruslist"), File.ReadAllText(Db("viruslist")))
        Application.OpenForms.OfType(Of PrivoLix.Updated)().First().Close()
        Serve("dailydb.txt", "2")
        Dim timer4 As Timer = form.Timer4
        Assert.True(timer4.Enabled)
        timer4.Interval = 100
        Assert.True(WaitFor(Function() button.Text <> "UPDATE"))
        timer4.Stop()

        ' The automatic update fetches the list without the Updated window.
        Assert.True(WaitFor(Function() button.Text = "UPDATE"))
        Assert.Equal(Content("new", "dailylist"), File.ReadAllText(Db("dailylist")))
        Assert.Equal("2", Settings("dailydb"))
        Assert.False(Shown(Of PrivoLix.Updated)())
    End Sub

    <Fact>
    Public Sub CancelLeavesTheOldListsInPlace()
        Serve("maindb.txt", "2")
        ' A list large enough that the download is still running when Button11 is clicked.
        File.WriteAllBytes(Path.Combine(data, "cloud.avvendor.example", "database", "viruslist.xdb"), New Byte(64 * 1024 * 1024) {})
        Dim button As Button = Open()
        Dim timer2 As Timer = form.Timer2

        button.PerformClick()
        Assert.True(WaitFor(Function() timer2.Enabled))
        form.Button11.PerformClick()

        Assert.True(WaitFor(Function() Not timer2.Enabled AndAlso button.Text = "UPDATE"))
        Assert.Equal(Content("old", "viruslist"), File.ReadAllText(Db("viruslist")))
        Assert.False(File.Exists(Path.Combine(database, "viruslist2.xdb")))
        Assert.Equal("1", Settings("maindb"))
        Assert.False(Shown(Of PrivoLix.Updated)())
    End Sub

    <Fact>
    Public Sub AFailedDownloadKeepsTheOldListAndItsVersionTillTheNextUpdateFetchesIt()
        ' The main, daily, registry and compatibility lists are raised but missing on the server.
        Dim failing As Integer() = {0, 1, 6, 8}
        For Each i As Integer In failing
            Serve(Versions(i) & ".txt", "2")
            File.Delete(Path.Combine(data, "cloud.avvendor.example", "database", Lists(i) & ".xdb"))
        Next
        Dim button As Button = Open()

        Dim shown As List(Of String) = WithDialogs(Sub()
                                                       button.PerformClick()
                                                       Assert.True(WaitFor(Function() button.Text = "UPDATE"))
                                                   End Sub)

        ' Each failure leaves its list and version as they were, and is told.
        For Each i As Integer In failing
            Assert.Equal(Content("old", Lists(i)), File.ReadAllText(Db(Lists(i))))
            Assert.Equal("1", Settings(Keys(i)))
            Assert.False(File.Exists(Path.Combine(database, Lists(i) & "2.xdb")))
        Next
        Assert.Equal(4, shown.Count)

        For Each i As Integer In failing
            Serve(Lists(i) & ".xdb", Content("new", Lists(i)))
        Next
        button.PerformClick()

        Assert.True(WaitFor(Function() button.Text = "UPDATE"))
        For Each i As Integer In failing
            Assert.Equal(Content("new", Lists(i)), File.ReadAllText(Db(Lists(i))))
            Assert.Equal("2", Settings(Keys(i)))
        Next
    End Sub

    <Fact>
    Public Sub AFailedVersionRequestPutsTheUpdateButtonBack()
        File.Delete(Path.Combine(data, "cloud.avvendor.example", "database", "maindb.txt"))
        Dim button As Button = Open()

        Dim shown As List(Of String) = WithDialogs(Sub()
                                                       button.PerformClick()
                                                       Assert.True(WaitFor(Function() button.Text = "UPDATE"))
                                                   End Sub)

        Assert.Equal(1, shown.Count)
        Assert.False(form.Button11.Visible)
        Assert.True(form.ComboBox1.Enabled)
    End Sub

    <Fact>
    Public Sub MissingHeuristicListIsRestoredAtStart()
        Serve("heurdb.txt", "2")
        File.Delete(Db("heurlist"))

        Dim button As Button = Open()

        ' checkdb loads the built-in rules and has the repair update fetch the list, with no window.
        Assert.True(WaitFor(Function() File.Exists(Db("heurlist")) AndAlso button.Text = "UPDATE"))
        Assert.Equal(Content("new", "heurlist"), File.ReadAllText(Db("heurlist")))
        Assert.Equal("2", Settings("heurlist"))
        Assert.False(Shown(Of PrivoLix.Updated)())
    End Sub

    <Fact>
    Public Sub ANewProgramVersionStartsTheUpdater()
        Dim download As String = Path.Combine(data, "avvendor.example", "download")
        Directory.CreateDirectory(download)
        File.WriteAllText(Path.Combine(download, "amv.txt"), "0.0.0.1")
        ' What the updater fetches next: its installer, the tests' stand-in that records its arguments.
        download = Path.Combine(data, "updates.example", "download")
        Directory.CreateDirectory(download)
        File.WriteAllText(Path.Combine(download, "amurl.txt"), "http://updates.example/download/setup.exe")
        File.Copy(Path.Combine(Folder, "Installer.exe"), Path.Combine(download, "setup.exe"))
        Dim started As String = Path.Combine(Folder, "Xvirus Updater.exe.args")
        File.Delete(started)
        Environment.SetEnvironmentVariable("http_proxy", CType(WebRequest.DefaultWebProxy, WebProxy).Address.ToString())
        Try
            Dim button As Button = Open()

            button.PerformClick()

            Assert.True(WaitFor(Function() File.Exists(started) AndAlso button.Text = "UPDATE", 60))
            Assert.Equal("-silentupdate", File.ReadAllText(started))
        Finally
            Environment.SetEnvironmentVariable("http_proxy", Nothing)
            File.Delete(started)
            File.Delete(Path.Combine(Folder, "Xvirus Updater.exe"))
        End Try
    End Sub
End Class
