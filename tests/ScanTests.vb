Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Scans and their results (issue 4) and the history page (issue 6), run through Form1's own
''' handlers on files, database lists and registry values made here. The scan threads report to
''' the form through Invoke, so each wait pumps the test thread's messages.
''' </summary>
Public Class ScanTests
    Implements IDisposable

    Private ReadOnly app As String = Folder
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "plxscan" & Guid.NewGuid().ToString("N"))
    Private ReadOnly RegPath As String = "Software\PlxScanTest" & Guid.NewGuid().ToString("N")
    Private ReadOnly settings As Configuration.ApplicationSettingsBase = GetType(PrivoLix.Form1).Assembly.GetType("PrivoLix.My.MySettings").GetProperty("Default").GetValue(Nothing)
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly savedFiles As New Dictionary(Of String, String)
    Private ReadOnly frm As PrivoLix.Form1

    Public Sub New()
        Directory.CreateDirectory(work)
        For Each d In {"database", "logs", "quarantine"}
            Directory.CreateDirectory(Path.Combine(app, d))
        Next
        For Each n In {"scansize", "scansizet", "scanexe", "scanheur", "scanhlevel", "scanlog", "cleanauto", "sche", "schetime", "lastautoscan", "update", "first", "fileguard", "behguard", "netguard"}
            saved(n) = settings(n)
        Next
        For Each f In {"viruslist", "heurlist", "heurblist", "reglist"}
            Dim p = Path.Combine(app, "database", f & ".xdb")
            savedFiles(p) = If(File.Exists(p), File.ReadAllText(p), Nothing)
        Next
        Dim lw = Path.Combine(app, "localwhitelist.xdb")
        savedFiles(lw) = If(File.Exists(lw), File.ReadAllText(lw), Nothing)
        File.AppendAllText(lw, "")
        settings("scansize") = "25MB" : settings("scansizet") = True : settings("scanexe") = False
        settings("scanheur") = True : settings("scanhlevel") = "High" : settings("scanlog") = True : settings("cleanauto") = False
        frm = New PrivoLix.Form1()
        Dim h = frm.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In Application.OpenForms.OfType(Of PrivoLix.scancomplete).ToList()
            f.Close()
        Next
        frm.Dispose()
        For Each kv In saved
            settings(kv.Key) = kv.Value
        Next
        settings.Save()
        For Each kv In savedFiles
            If kv.Value Is Nothing Then File.Delete(kv.Key) Else File.WriteAllText(kv.Key, kv.Value)
        Next
        Try
            Registry.CurrentUser.DeleteSubKeyTree(RegPath, False)
        Catch ex As Exception
        End Try
        Directory.Delete(work, True)
    End Sub

    Private Function Member(name As String) As Object
        Const all = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim f = GetType(PrivoLix.Form1).GetField(name, all)
        If f IsNot Nothing Then Return f.GetValue(frm)
        Return GetType(PrivoLix.Form1).GetProperty(name, all).GetValue(frm)
    End Function

    Private Sub Run(name As String, ParamArray args() As Object)
        GetType(PrivoLix.Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, args)
    End Sub

    Private Sub Click(handler As String)
        Run(handler, Nothing, EventArgs.Empty)
    End Sub

    Private Sub Db(name As String, ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(app, "database", name & ".xdb"), lines)
    End Sub

    Private Function Sample(name As String, text As String) As String
        Dim p = Path.Combine(work, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, text)
        Return p
    End Function

    Private Shared Function Md5Of(p As String) As String
        Using m = MD5.Create(), s = File.OpenRead(p)
            Return BitConverter.ToString(m.ComputeHash(s)).Replace("-", "")
        End Using
    End Function

    Private Function Rows() As Dictionary(Of String, String)
        Dim r As New Dictionary(Of String, String)
        For Each it As ListViewItem In CType(Member("ListView1"), ListView).Items
            r(it.Text) = it.SubItems(1).Text
        Next
        Return r
    End Function

    ''' <summary>Loads the lists as Form1_Load does, starts the scan and waits for its end.</summary>
    Private Sub Scan(handler As String)
        Run("loaddb") : Run("loadwhitelist")
        WithDialogs(Sub() Click(handler))
        Assert.True(WaitFor(Function() Not frm.isscanning, 120))
    End Sub

    Private Sub CustomScan()
        CType(Member("FolderBrowserDialog1"), FolderBrowserDialog).SelectedPath = work
        Scan("Button4_Click")
    End Sub

    <Fact>
    Public Sub QuickScanListsMd5ScriptAndRegistryHitsAndSkipsWhatIsWhitelisted()
        Dim bad = Sample("bad.bin", "known bad " & Guid.NewGuid().ToString())
        Dim copy = Sample(Path.Combine("wl", "copy.bin"), File.ReadAllText(bad))
        Dim script = Sample("run.bat", "@echo off" & vbCrLf & "evilcommand now" & vbCrLf)
        Db("viruslist", Md5Of(bad))
        Db("heurblist", BitConverter.ToString(Text.Encoding.ASCII.GetBytes("evilcommand")) & ",Script.Evil")
        Db("reglist", "value|hkcu|" & RegPath & "|Run1|C:\evil.exe", "value|hkcu|" & RegPath & "|Run2|C:\ok.exe", "key|hkcu|" & RegPath & "\Missing")
        Using k = Registry.CurrentUser.CreateSubKey(RegPath)
            k.SetValue("Run1", "C:\evil.exe") : k.SetValue("Run2", "C:\ok.exe")
        End Using
        ' A whitelisted folder, and a registry value whitelisted in the form Button24 writes.
        File.WriteAllLines(Path.Combine(app, "localwhitelist.xdb"), {Path.Combine(work, "wl"), "HKEY_CURRENT_USER\" & RegPath & "|Run2|C:\ok.exe"})

        Scan("Button23_Click")

        Dim r = Rows()
        Assert.Equal("Malware", r(bad))
        Assert.Equal("Script.Evil", r(script))
        Assert.Equal("Registry.Value", r("HKEY_CURRENT_USER\" & RegPath & "|Run1|C:\evil.exe"))
        Assert.False(r.ContainsKey(copy))
        Assert.DoesNotContain(r.Keys, Function(k) k.Contains("Run2") OrElse k.Contains("Missing"))
        Assert.Equal(r.Count.ToString(), CType(Member("threats"), Label).Text)
        Dim log = New DirectoryInfo(Path.Combine(app, "logs")).GetFiles("scanlog*").OrderBy(Function(f) f.LastWriteTime).Last()
        Assert.Contains(bad & "|Malware", File.ReadAllText(log.FullName))
    End Sub

    <Fact>
    Public Sub CustomScanResultsQuarantineAndWhitelistThenHistoryRestores()
        Dim bad = Sample("bad.bin", "known bad " & Guid.NewGuid().ToString())
        Dim other = Sample("other.bin", "other bad " & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(bad), Md5Of(other))
        Db("reglist")
        CustomScan()
        Dim lv1 = CType(Member("ListView1"), ListView)
        Assert.Equal(2, lv1.Items.Count)

        ' Whitelist one result, quarantine the other.
        lv1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = other).Checked = True
        WithDialogs(Sub() Click("Button24_Click"))
        Assert.Contains(other, File.ReadAllLines(Path.Combine(app, "localwhitelist.xdb")))
        lv1.Items(0).Checked = True
        WithDialogs(Sub() Click("Button13_Click"))
        Assert.Equal(0, lv1.Items.Count)
        Assert.False(File.Exists(bad))
        Dim record = File.ReadAllLines(Path.Combine(app, "quarantinedata.xdb")).Single(Function(l) l.StartsWith(bad & "|"))
        Assert.EndsWith("|Malware", record)
        Assert.StartsWith(app & "\quarantine\bad.bin", record.Split("|"c)(1))
        Assert.True(File.Exists(record.Split("|"c)(1)))

        ' The history page lists it; restoring without whitelisting puts it back and drops the record.
        Click("Button9_Click")
        Assert.True(WaitFor(Function() Not CBool(Member("qualoading"))))
        Dim row = CType(Member("ListView2"), ListView).Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = bad)
        Assert.Equal({"Malware", "bad.bin", bad, record.Split("|"c)(1)}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
        row.Checked = True
        WithDialogs(Sub() Click("Button20_Click"), DialogResult.No)
        Assert.True(File.Exists(bad))
        Assert.False(File.Exists(record.Split("|"c)(1)))
        Assert.DoesNotContain(File.ReadAllLines(Path.Combine(app, "quarantinedata.xdb")), Function(l) l.StartsWith(bad & "|"))
        Assert.DoesNotContain(bad, File.ReadAllLines(Path.Combine(app, "localwhitelist.xdb")))
    End Sub

    <Fact>
    Public Sub RightClickFileRequestScansTheNamedFile()
        Dim bad = Sample("bad.bin", "known bad " & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(bad))
        Db("reglist")
        ' Form1_Load runs on the Show; the guards and the update check stay off.
        settings("update") = False : settings("first") = False : settings("fileguard") = False : settings("behguard") = False : settings("netguard") = False
        Dim request = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "privolix", "rightclickscanfil.xdb")
        Directory.CreateDirectory(Path.GetDirectoryName(request))
        File.WriteAllText(request, bad & "|")
        Run("loaddb") : Run("loadwhitelist")
        WithDialogs(Sub() Run("Timer6_Tick", Nothing, EventArgs.Empty))
        Assert.True(WaitFor(Function() Not frm.isscanning, 120))
        Assert.False(File.Exists(request))
        Assert.Equal("Malware", Rows()(bad))
    End Sub

    <Fact>
    Public Sub SizeLimitSkipsABigFile()
        Dim small = Sample("small.bin", "small " & Guid.NewGuid().ToString())
        Dim big = Path.Combine(work, "big.bin")
        File.WriteAllBytes(big, New Byte(6 * 1024 * 1024) {})
        Db("viruslist", Md5Of(small), Md5Of(big))
        Db("reglist")
        settings("scansize") = "5MB"
        CustomScan()
        Assert.Equal({small}, Rows().Keys.ToArray())
    End Sub

    <Fact>
    Public Sub ExecutableRulesFollowTheLevelAndExeOnlySkipsOtherFiles()
        Dim mz = "MZ" & New String(" "c, 64)
        Dim one = Sample("one.exe", mz & "AAAA")
        Dim two = Sample("two.exe", mz & "AAAA BBBB")
        Dim listed = Sample("listed.exe", mz & Guid.NewGuid().ToString())
        Dim text = Sample("text.bin", "not a program " & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(listed), Md5Of(text))
        Db("heurlist", "41-41-41-41,Heur.First", "42-42-42-42,Heur.Second")
        Db("reglist")
        settings("scanhlevel") = "Low" : settings("scanexe") = True
        CustomScan()
        Dim r = Rows()
        Assert.Equal(2, r.Count)
        Assert.Equal("Heur.Second", r(two))
        Assert.Equal("Malware", r(listed))
    End Sub

    <Fact>
    Public Sub ScheduledScanStartsWhenDueAndPausesResumesAndStops()
        Db("reglist")
        settings("sche") = True : settings("schetime") = "Daily" : settings("lastautoscan") = New Date(2000, 1, 1)
        Run("Timer3_Tick", Nothing, EventArgs.Empty)
        Assert.True(frm.isscanning)
        Assert.True(CDate(settings("lastautoscan")) > Now.AddMinutes(-1))
        Assert.True(WaitFor(Function() Member("scannerThread2") IsNot Nothing, 60))
        Dim pauseBtn = CType(Member("Button14"), Button)
        Dim pauseText = pauseBtn.Text
        Click("Button14_Click")
        Assert.False(CType(Member("Timer1"), Timer).Enabled)
        Click("Button14_Click")
        Assert.Equal(pauseText, pauseBtn.Text)
        Assert.True(CType(Member("Timer1"), Timer).Enabled)
        Click("Button10_Click")
        Assert.False(frm.isscanning)
        Assert.False(pauseBtn.Enabled)
    End Sub

    <Fact>
    Public Sub WhitelistAddAndRemoveKeepTheFileInStepAndDeleteAllEmptiesLogs()
        File.WriteAllText(Path.Combine(app, "localwhitelist.xdb"), "")
        Run("loadwhitelist")
        Dim lv4 = CType(Member("ListView4"), ListView)
        Dim afile = Sample("a.txt", "a")
        CType(Member("OpenFileDialog1"), OpenFileDialog).FileName = afile
        Run("OpenFileDialog1_FileOk", Nothing, New System.ComponentModel.CancelEventArgs())
        CType(Member("FolderBrowserDialog2"), FolderBrowserDialog).SelectedPath = work
        WithDialogs(Sub() Click("Button26_Click"))
        Dim wlfile = Path.Combine(app, "localwhitelist.xdb")
        Assert.Equal({afile, work}, File.ReadAllLines(wlfile))
        Assert.Equal({afile, work}, lv4.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

        lv4.Items(0).Checked = True
        Click("Button28_Click")
        Assert.Equal({work}, File.ReadAllLines(wlfile))
        Assert.DoesNotContain(afile, frm.localwhitelist)

        File.WriteAllText(Path.Combine(app, "logs", "scanlog-test.txt"), "x")
        Click("Button31_Click")
        Assert.Empty(Directory.GetFiles(Path.Combine(app, "logs")))
        Assert.Equal(0, CType(Member("ListView3"), ListView).Items.Count)
    End Sub
End Class
