Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' Scans and their results and the history page, run through Form1's own
''' handlers on files, database lists and registry values made here. The scan threads report to
''' the form through Invoke, so each wait pumps the test thread's messages.
''' </summary>
Public Class ScanTests
    Implements IDisposable

    ''' <summary>
    ''' The programs' own folder, where the database, logs and quarantine folders and the whitelist
    ''' file live; since the real program uses these too, the constructor saves what the tests
    ''' overwrite and Dispose puts it back.
    ''' </summary>
    Private ReadOnly app As String = Folder
    ''' <summary>
    ''' A fresh temp folder per test instance, named with a GUID so no two runs share samples;
    ''' Dispose deletes it with everything in it.
    ''' </summary>
    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "plxscan" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' A unique key under HKEY_CURRENT_USER for the registry samples, removed as a whole tree in
    ''' Dispose.
    ''' </summary>
    Private ReadOnly RegPath As String = "Software\PlxScanTest" & Guid.NewGuid().ToString("N")
    ''' <summary>
    ''' The program's shared default settings object: every value a test changes must be listed in
    ''' the constructor's loop so Dispose can restore it.
    ''' </summary>
    Private ReadOnly settings As PrivoLix.My.MySettings = PrivoLix.My.MySettings.Default
    ''' <summary>
    ''' Setting name to its value before the test, written back and saved in Dispose.
    ''' </summary>
    Private ReadOnly saved As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Path to its text before the test, or Nothing when the file did not exist, in which case
    ''' Dispose deletes it rather than writing an empty file.
    ''' </summary>
    Private ReadOnly savedFiles As New Dictionary(Of String, String)
    Private ReadOnly frm As PrivoLix.Form1

    Public Sub New()
        Directory.CreateDirectory(work)
        For Each d In {"database", "logs", "quarantine"}
            Directory.CreateDirectory(Path.Combine(app, d))
        Next
        ' Records each setting before any change; a test that sets a setting not named here leaves
        ' it changed after the run.
        For Each n In {"scansize", "scansizet", "scanexe", "scanheur", "scanhlevel", "scanlog", "cleanauto", "sche", "schetime", "lastautoscan", "update", "first", "fileguard", "behguard", "netguard", "rightclickscan"}
            saved(n) = settings(n)
        Next
        ' The database lists the tests overwrite through Db.
        For Each f In {"viruslist", "heurlist", "heurblist", "reglist", "malvendor", "dailylist", "whitelist", "dailywl", "complist"}
            Dim p = Path.Combine(app, "database", f & ".xdb")
            savedFiles(p) = If(File.Exists(p), File.ReadAllText(p), Nothing)
        Next
        Dim lw = Path.Combine(app, "localwhitelist.xdb")
        savedFiles(lw) = If(File.Exists(lw), File.ReadAllText(lw), Nothing)
        ' Appending an empty string creates the whitelist file when it is missing and leaves an
        ' existing one unchanged, so loadwhitelist always has a file to read.
        File.AppendAllText(lw, "")
        ' A known baseline: a 25MB size limit that is on, all files rather than executables only,
        ' heuristics at High, logging on and no automatic cleaning; tests then change single
        ' values.
        settings.scansize = "25MB" : settings.scansizet = True : settings.scanexe = False
        settings.scanheur = True : settings.scanhlevel = "High" : settings.scanlog = True : settings.cleanauto = False
        ' The form is built only after the settings above are set.
        frm = New PrivoLix.Form1()
        ' Reading Handle creates the window, which Control.Invoke from the scan threads needs
        ' before any scan starts.
        Dim h = frm.Handle
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Result windows a scan left open are closed before the form they belong to is disposed.
        For Each f In Application.OpenForms.OfType(Of PrivoLix.scancomplete).ToList()
            f.Close()
        Next
        frm.Dispose()
        For Each kv In saved
            settings(kv.Key) = kv.Value
        Next
        ' Save persists the restored values, so a test's settings do not outlive it.
        settings.Save()
        For Each kv In savedFiles
            If kv.Value Is Nothing Then File.Delete(kv.Key) Else File.WriteAllText(kv.Key, kv.Value)
        Next
        ' throwOnMissing False covers tests that made no key; any other failure is swallowed so
        ' the work folder is still deleted.
        Try
            Registry.CurrentUser.DeleteSubKeyTree(RegPath, False)
        Catch ex As Exception
        End Try
        Directory.Delete(work, True)
    End Sub

    ''' <summary>
    ''' Reads a non-public instance field of the form; a wrong name makes GetField return Nothing
    ''' and the call throw.
    ''' </summary>
    Private Function Member(name As String) As Object
        Return GetType(PrivoLix.Form1).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(frm)
    End Function

    ''' <summary>
    ''' Calls a non-public parameterless method of the form, as its own code would.
    ''' </summary>
    Private Sub Run(name As String)
        GetType(PrivoLix.Form1).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, Nothing)
    End Sub

    ''' <summary>
    ''' One line per entry; with no lines it writes an empty file, which is how a test empties a
    ''' list such as reglist.
    ''' </summary>
    Private Sub Db(name As String, ParamArray lines() As String)
        File.WriteAllLines(Path.Combine(app, "database", name & ".xdb"), lines)
    End Sub

    ''' <summary>
    ''' The name may hold a subfolder, which is created first; returns the full path the scan will
    ''' report.
    ''' </summary>
    Private Function Sample(name As String, text As String) As String
        Dim p = Path.Combine(work, name)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, text)
        Return p
    End Function

    ''' <summary>
    ''' Maps each result row's first column (a path or registry entry) to its second (the threat
    ''' name); a repeated first column keeps only the last row.
    ''' </summary>
    Private Function Rows() As Dictionary(Of String, String)
        Dim r As New Dictionary(Of String, String)
        For Each it As ListViewItem In frm.ListView1.Items
            r(it.Text) = it.SubItems(1).Text
        Next
        Return r
    End Function

    ''' <summary>Loads the lists as Form1_Load does, starts the scan and waits for its end.</summary>
    Private Sub Scan(start As Action)
        ' The lists written by Db and the whitelist file are read again here, since the form
        ' loaded them once when it was built.
        Run("loaddb") : Run("loadwhitelist")
        WithDialogs(start)
        ' Waits up to 120 seconds for the scan to end; the assertion fails if it is still running.
        Assert.True(WaitFor(Function() Not frm.isscanning, 120))
    End Sub

    Private Sub CustomScan()
        ' Preset so the custom scan's folder is the work folder.
        frm.FolderBrowserDialog1.SelectedPath = work
        Scan(Sub() Click(frm.Button4))
    End Sub

    <Fact>
    Public Sub QuickScanListsMd5ScriptAndRegistryHitsAndSkipsWhatIsWhitelisted()
        ' The GUID makes the content, and so its MD5, unique to this run.
        Dim bad = Sample("bad.bin", "known bad " & Guid.NewGuid().ToString())
        ' Same content and MD5 as bad, but inside the whitelisted wl folder, so it must not be
        ' listed.
        Dim copy = Sample(Path.Combine("wl", "copy.bin"), File.ReadAllText(bad))
        ' Holds both byte patterns of the heurblist rules below.
        Dim script = Sample("run.bat", "@echo off" & vbCrLf & "evilcommand now" & vbCrLf)
        ' Md5Of gives uppercase hex without dashes, the form the viruslist lines take.
        Db("viruslist", Md5Of(bad))
        ' A rule line with no name ahead of the named one: it counts as a rule with an empty name.
        Db("heurblist", BitConverter.ToString(Text.Encoding.ASCII.GetBytes("@echo")), BitConverter.ToString(Text.Encoding.ASCII.GetBytes("evilcommand")) & ",Script.Evil")
        ' Entries are type|hive|path|name|data: Run1 and Run2 exist, the Missing key does not and
        ' must not be listed.
        Db("reglist", "value|hkcu|" & RegPath & "|Run1|C:\evil.exe", "value|hkcu|" & RegPath & "|Run2|C:\ok.exe", "key|hkcu|" & RegPath & "\Missing")
        Using k = Registry.CurrentUser.CreateSubKey(RegPath)
            k.SetValue("Run1", "C:\evil.exe") : k.SetValue("Run2", "C:\ok.exe")
        End Using
        ' A whitelisted folder, and a registry value whitelisted in the form Button24 writes.
        File.WriteAllLines(Path.Combine(app, "localwhitelist.xdb"), {Path.Combine(work, "wl"), "HKEY_CURRENT_USER\" & RegPath & "|Run2|C:\ok.exe"})

        ' Button23 starts the quick scan.
        Scan(Sub() Click(frm.Button23))

        Dim r = Rows()
        Assert.Equal("Malware", r(bad))
        Assert.Equal("Script.Evil", r(script))
        ' A registry value result reads as the full hive name, path, value name and data joined by
        ' bars.
        Assert.Equal("Registry.Value", r("HKEY_CURRENT_USER\" & RegPath & "|Run1|C:\evil.exe"))
        Assert.False(r.ContainsKey(copy))
        Assert.DoesNotContain(r.Keys, Function(k) k.Contains("Run2") OrElse k.Contains("Missing"))
        ' The threats label counts the listed rows.
        Assert.Equal(r.Count.ToString(), frm.threats.Text)
        ' The newest scan log, whose lines are path|threat.
        Dim log = New DirectoryInfo(Path.Combine(app, "logs")).GetFiles("scanlog*").OrderBy(Function(f) f.LastWriteTime).Last()
        Assert.Contains(bad & "|Malware", File.ReadAllText(log.FullName))
    End Sub

    <Fact>
    Public Sub CustomScanResultsQuarantineAndWhitelistThenHistoryRestores()
        Dim bad = Sample("bad.bin", "known bad " & Guid.NewGuid().ToString())
        Dim other = Sample("other.bin", "other bad " & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(bad), Md5Of(other))
        ' An empty registry list, so only the two files can be listed.
        Db("reglist")
        CustomScan()
        Dim lv1 = frm.ListView1
        Assert.Equal(2, lv1.Items.Count)

        ' Whitelist one result, quarantine the other.
        lv1.Items.Cast(Of ListViewItem).First(Function(i) i.Text = other).Checked = True
        ' Button24 whitelists the checked results into localwhitelist.xdb.
        WithDialogs(Sub() Click(frm.Button24))
        Assert.Contains(other, File.ReadAllLines(Path.Combine(app, "localwhitelist.xdb")))
        lv1.Items(0).Checked = True
        WithDialogs(Sub() Click(frm.Button13))
        Assert.Equal(0, lv1.Items.Count)
        Assert.False(File.Exists(bad))
        ' Each quarantine record is original path|quarantined copy|threat name.
        Dim record = File.ReadAllLines(Path.Combine(app, "quarantinedata.xdb")).Single(Function(l) l.StartsWith(bad & "|"))
        Assert.EndsWith("|Malware", record)
        ' The copy lies in the quarantine folder under the original file name; StartsWith leaves
        ' room for a suffix after it.
        Assert.StartsWith(app & "\quarantine\bad.bin", record.Split("|"c)(1))
        Assert.True(File.Exists(record.Split("|"c)(1)))

        ' The history page lists it, and again on Refresh; restoring without whitelisting puts it back
        ' and drops the record.
        Click(frm.Button9)
        ' Button9 opens the history page; qualoading stays True while it loads.
        Assert.True(WaitFor(Function() Not CBool(Member("qualoading"))))
        ' Button25 refreshes the history list.
        Click(frm.Button25)
        Dim row = frm.ListView2.Items.Cast(Of ListViewItem).Single(Function(i) i.SubItems(2).Text = bad)
        ' History columns: threat, file name, original path, quarantined copy.
        Assert.Equal({"Malware", "bad.bin", bad, record.Split("|"c)(1)}, row.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
        row.Checked = True
        ' Button20 restores the checked rows; the No answers the dialog about whitelisting.
        WithDialogs(Sub() Click(frm.Button20), DialogResult.No)
        Assert.True(File.Exists(bad))
        Assert.False(File.Exists(record.Split("|"c)(1)))
        Assert.DoesNotContain(File.ReadAllLines(Path.Combine(app, "quarantinedata.xdb")), Function(l) l.StartsWith(bad & "|"))
        Assert.DoesNotContain(bad, File.ReadAllLines(Path.Combine(app, "localwhitelist.xdb")))
    End Sub

    <Fact>
    Public Sub QuarantineBacksUpAValueGoesPastAKeyItCannotAndKeepsSameNamedFilesApart()
        ' Results as a scan lists them: a registry key, whose backup (reg.exe, Windows-only) fails
        ' here, a string value, then two files of one name from two folders, quarantined within one
        ' second.
        Dim key = "HKEY_CURRENT_USER\" & RegPath & "\Sub"
        ' The key exists, but its backup fails here; the assertion below shows the quarantine
        ' leaves the key and still goes on to the next rows.
        Registry.CurrentUser.CreateSubKey(RegPath & "\Sub").Close()
        ' Reading Handle creates the list's window before rows are added and selected.
        Dim h = frm.ListView1.Handle
        ' The same rows go through Button13 and through the context menu item, so both ways are
        ' checked alike.
        For Each quarantine As Action In {Sub() Click(frm.Button13), Sub() frm.ToolStripMenuItem2.PerformClick()}
            ' Two files named same.bin in two GUID folders, with different contents.
            Dim same = {1, 2}.Select(Function(n) Sample(Path.Combine(Guid.NewGuid().ToString("N"), "same.bin"), "bad " & n)).ToArray()
            ' Set again on each pass, because the previous pass's quarantine removed it.
            Using k = Registry.CurrentUser.CreateSubKey(RegPath)
                k.SetValue("Run1", "C:\evil.exe")
            End Using
            frm.ListView1.Items.Clear()
            ' Rows in scan order: key, value, then the two same-named files, each checked and
            ' selected.
            For Each row In {({key, "Registry.Key"}), ({"HKEY_CURRENT_USER\" & RegPath & "|Run1|C:\evil.exe", "Registry.Value"}), ({same(0), "Malware"}), ({same(1), "Malware"})}
                With frm.ListView1.Items.Add(row(0))
                    .SubItems.Add(row(1))
                    .Checked = True : .Selected = True
                End With
            Next
            WithDialogs(quarantine)
            Using k = Registry.CurrentUser.OpenSubKey(RegPath & "\Sub")
                Assert.NotNull(k)
            End Using
            Assert.False(same.Any(AddressOf File.Exists))
            Dim records = File.ReadAllLines(Path.Combine(app, "quarantinedata.xdb"))
            ' The value's backup is a .reg file that reg.exe can import.
            Using k = Registry.CurrentUser.OpenSubKey(RegPath)
                Assert.Null(k.GetValue("Run1"))
            End Using
            ' A value's record starts with path\name rather than the bar form of its result row;
            ' Last picks this pass's record over the previous pass's.
            Dim valueBackup = records.Last(Function(l) l.StartsWith("HKEY_CURRENT_USER\" & RegPath & "\Run1|")).Split("|"c)(1)
            ' A .reg file doubles each backslash in the data, so C:\evil.exe appears as
            ' C:\\evil.exe.
            Assert.Contains("""Run1""=""C:\\evil.exe""", File.ReadAllLines(valueBackup))
            Dim backups = records.Where(Function(l) same.Any(Function(f) l.StartsWith(f & "|"))).Select(Function(l) l.Split("|"c)(1)).ToArray()
            ' Two distinct backup paths mean the second same-named file did not overwrite the
            ' first.
            Assert.Equal(2, backups.Distinct().Count())
            Assert.True(backups.All(AddressOf File.Exists))
        Next
    End Sub

    <Fact>
    Public Sub OpenLocationOfAKeySetsRegeditsLastKeyBeforeRegeditEverRan()
        ' regedit keeps the key it opens next in this key's LastKey value.
        Dim applet = "Software\Microsoft\Windows\CurrentVersion\Applets\Regedit"
        ' Deleted, with no error if absent, as on a machine where regedit never ran.
        Registry.CurrentUser.DeleteSubKeyTree(applet, False)
        Dim key = "HKEY_CURRENT_USER\" & RegPath
        Dim h = frm.ListView1.Handle
        With frm.ListView1.Items.Add(key)
            .SubItems.Add("Registry.Key")
            .Selected = True
        End With
        Try
            ' ToolStripMenuItem4 opens the selected result's location.
            frm.ToolStripMenuItem4.PerformClick()
        Catch ex As System.ComponentModel.Win32Exception
            ' Starting regedit.exe itself is Windows-only.
        End Try
        Using k = Registry.CurrentUser.OpenSubKey(applet)
            ' The value must be written even though starting regedit failed.
            Assert.Equal(key, k.GetValue("LastKey"))
        End Using
    End Sub

    <Fact>
    Public Sub TheExplorerCommandsMakeTheProgramScanTheClickedFileAndFolder()
        ' The space in the name checks that the registered command keeps the path as one argument.
        Dim bad = Sample("bad file.bin", "known bad " & Guid.NewGuid().ToString())
        ' Inside the clicked folder, so a folder scan must find it.
        Dim inner = Sample(Path.Combine("clicked", "inner.bin"), "known bad " & Guid.NewGuid().ToString())
        ' Form1_Load runs on the Show: sound lists, so that it starts no repair download (which
        ' would show its failure from the download's thread), and the guards and the update check off.
        For Each l In {"heurlist", "heurblist", "reglist", "malvendor", "dailylist", "whitelist", "dailywl", "complist"}
            ' Five copies of one rule line per list; viruslist is written again below with the two
            ' sample MD5s.
            Db(l, Enumerable.Repeat("FF-FE-FD-FC-FB-FA,Test.Rule", 5).ToArray())
        Next
        Db("viruslist", Md5Of(bad), Md5Of(inner))
        ' No update, first-run flow or guards start on the Show; Dispose restores all of these.
        settings.update = False : settings.first = False : settings.fileguard = False : settings.behguard = False : settings.netguard = False
        ' Starts off; Dispose restores the saved value.
        settings.rightclickscan = False
        ' Form1_Load runs here; any dialog it opens is answered.
        WithDialogs(Sub() frm.Show())
        ' Reloads the lists written above, after the load has run.
        Run("loaddb") : Run("loadwhitelist")
        ' The user ticks the option, which registers the commands; a language load registers them anew.
        ' Each path in them is quoted, so a path with spaces stays one argument.
        Dim command = Function(cls As String)
                          ' The class's registered command line is the key's default value.
                          Using k = Registry.ClassesRoot.OpenSubKey(cls & "\Shell\telvevik_context\Command")
                              Return CStr(k.GetValue(""))
                          End Using
                      End Function
        ' Registration by ticking CheckBox2 and by load_lng("load") must each give the same two
        ' commands.
        For Each register As Action In {Sub() frm.CheckBox2.Checked = True, Sub() GetType(PrivoLix.Form1).GetMethod("load_lng", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(frm, {"load"})}
            register()
            Assert.Equal("""" & app & "\shellfile.exe"" ""%1""", command("*"))
            Assert.Equal("""" & app & "\shellfolder.exe"" ""%1""", command("Folder"))
        Next
        ' Each entry: registry class, the path given for %1, and the only row that scan must list.
        For Each clicked In {({"*", bad, bad}), ({"Folder", Path.GetDirectoryName(inner), inner})}
            ' As Explorer runs the registered command, with the clicked path for %1.
            Process.Start(New ProcessStartInfo("mono", command(clicked(0)).Replace("%1", clicked(1))) With {.UseShellExecute = False}).WaitForExit()
            ' A Timer6 tick makes the form pick up what the helper left and start its scan.
            WithDialogs(Sub() Raise(frm.Timer6, "OnTick"))
            Assert.True(WaitFor(Function() Not frm.isscanning, 120))
            Assert.Equal({clicked(2)}, Rows().Keys.ToArray())
        Next
        ' After both scans no file remains in the privolix folder under the application data
        ' folder.
        Assert.Empty(Directory.GetFiles(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "privolix")))
    End Sub

    <Fact>
    Public Sub AFileSignedByAListedVendorGetsTheVendorsThreatName()
        ' Mono's own signing tools sign a copy of a program with a made-up vendor's certificate.
        Dim signed = Path.Combine(work, "signed.exe")
        ' A real program, copied so that signing changes only the copy.
        File.Copy(Path.Combine(app, "Installer.exe"), signed)
        Dim key = Path.Combine(work, "k")
        ' makecert makes the key and certificate, cert2spc converts it, signcode signs the copy
        ' with it.
        For Each t In {({"makecert", "-n ""CN=Bad Vendor Test"" -sv """ & key & ".pvk"" """ & key & ".cer"""}),
                       ({"cert2spc", """" & key & ".cer"" """ & key & ".spc"""}),
                       ({"signcode", "-spc """ & key & ".spc"" -v """ & key & ".pvk"" """ & signed & """"})}
            ' Stdin is closed so any prompt reads end of input instead of waiting; stdout is read
            ' to the end so a full pipe cannot block the tool.
            Using p = Process.Start(New ProcessStartInfo(t(0), t(1)) With {.UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True})
                p.StandardInput.Close()
                p.StandardOutput.ReadToEnd()
                p.WaitForExit()
            End Using
        Next
        ' An MZ start makes it look like a program; it is listed only by MD5.
        Dim unsigned = Sample("plain.exe", "MZ" & New String(" "c, 64) & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(unsigned))
        ' Vendor lines are signer name|threat name.
        Db("malvendor", "Bad Vendor Test|Trojan.Vendor")
        Db("reglist")
        CustomScan()
        Dim r = Rows()
        Assert.Equal("Trojan.Vendor", r(signed))
        Assert.Equal("Malware", r(unsigned))
    End Sub

    <Fact>
    Public Sub SizeLimitSkipsABigFile()
        Dim small = Sample("small.bin", "small " & Guid.NewGuid().ToString())
        Dim big = Path.Combine(work, "big.bin")
        ' New Byte(n) {} has n+1 bytes: 6291457 zero bytes, over the 5MB limit set below.
        File.WriteAllBytes(big, New Byte(6 * 1024 * 1024) {})
        Db("viruslist", Md5Of(small), Md5Of(big))
        Db("reglist")
        ' With the limit switched on in the constructor, only files up to 5MB are scanned.
        settings.scansize = "5MB"
        CustomScan()
        Assert.Equal({small}, Rows().Keys.ToArray())
    End Sub

    <Fact>
    Public Sub AProgramNamedLikeADocumentIsListedAndAnEmptyOrLockedFileIsNot()
        ' A document-like name ending in .exe with an MZ start; no list names its MD5, yet it must
        ' be listed as Malware.
        Dim report = Sample("report.pdf.exe", "MZ" & New String(" "c, 64) & Guid.NewGuid().ToString())
        ' An empty file, which must not be listed.
        Sample("empty.bin", "")
        ' A text file named like a document, which another program holds open: it can't be read.
        Dim locked = Sample("notes.pdf.txt", "not a program " & Guid.NewGuid().ToString())
        Db("viruslist")
        ' A vendor name that signs none of the samples.
        Db("malvendor", "Some Signer|Trojan.SignedSample")
        Db("reglist")
        ' FileShare.None keeps the scan from opening the file while the scan runs.
        Using lock As New FileStream(locked, FileMode.Open, FileAccess.Read, FileShare.None)
            CustomScan()
        End Using
        Assert.Equal({report}, Rows().Keys.ToArray())
        Assert.Equal("Malware", Rows()(report))
    End Sub

    <Fact>
    Public Sub ExecutableRulesFollowTheLevelAndExeOnlySkipsOtherFiles()
        ' Every program sample starts with MZ and 64 spaces.
        Dim mz = "MZ" & New String(" "c, 64)
        Dim one = Sample("one.exe", mz & "AAAA")
        Dim two = Sample("two.exe", mz & "AAAA BBBB")
        Dim listed = Sample("listed.exe", mz & Guid.NewGuid().ToString())
        Dim text = Sample("text.bin", "not a program " & Guid.NewGuid().ToString())
        Db("viruslist", Md5Of(listed), Md5Of(text))
        ' 41 and 42 are ASCII A and B: one.exe matches only Heur.First, two.exe matches both and
        ' is listed with Heur.Second, while one.exe is not listed at Low.
        Db("heurlist", "41-41-41-41,Heur.First", "42-42-42-42,Heur.Second")
        Db("reglist")
        ' With executables only, text.bin is skipped though its MD5 is listed, so exactly two rows
        ' remain.
        settings.scanhlevel = "Low" : settings.scanexe = True
        CustomScan()
        Dim r = Rows()
        Assert.Equal(2, r.Count)
        Assert.Equal("Heur.Second", r(two))
        Assert.Equal("Malware", r(listed))
    End Sub

    <Fact>
    Public Sub ScheduledScanStartsWhenDueAndPausesResumesAndStops()
        Db("reglist")
        ' A last run in 2000 makes a daily scan overdue.
        settings.sche = True : settings.schetime = "Daily" : settings.lastautoscan = New Date(2000, 1, 1)
        ' Timer3's tick checks the schedule and starts the due scan.
        Raise(frm.Timer3, "OnTick")
        Assert.True(frm.isscanning)
        ' Starting the scan resets the last run to now.
        Assert.True(settings.lastautoscan > Now.AddMinutes(-1))
        ' Waits until the scan's second thread exists before pausing it.
        Assert.True(WaitFor(Function() Member("scannerThread2") IsNot Nothing, 60))
        Dim pauseBtn = frm.Button14
        Dim pauseText = pauseBtn.Text
        ' Pausing stops Timer1; the second click resumes it and gives the button its first text
        ' back.
        Click(frm.Button14)
        Assert.False(frm.Timer1.Enabled)
        Click(frm.Button14)
        Assert.Equal(pauseText, pauseBtn.Text)
        Assert.True(frm.Timer1.Enabled)
        ' Button10 stops the scan and disables the pause button.
        Click(frm.Button10)
        Assert.False(frm.isscanning)
        Assert.False(pauseBtn.Enabled)
    End Sub

    <Fact>
    Public Sub WhitelistAddAndRemoveKeepTheFileInStepAndDeleteAllEmptiesLogs()
        ' An empty whitelist, reloaded, so the two additions are its only lines.
        File.WriteAllText(Path.Combine(app, "localwhitelist.xdb"), "")
        Run("loadwhitelist")
        Dim lv4 = frm.ListView4
        Dim afile = Sample("a.txt", "a")
        frm.OpenFileDialog1.FileName = afile
        ' Raising FileOk adds the chosen file without showing the dialog.
        Raise(frm.OpenFileDialog1, "OnFileOk", New System.ComponentModel.CancelEventArgs())
        frm.FolderBrowserDialog2.SelectedPath = work
        ' Button26 adds the folder from FolderBrowserDialog2.
        WithDialogs(Sub() Click(frm.Button26))
        Dim wlfile = Path.Combine(app, "localwhitelist.xdb")
        ' File and list keep the order of adding: the file, then the folder.
        Assert.Equal({afile, work}, File.ReadAllLines(wlfile))
        Assert.Equal({afile, work}, lv4.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())

        lv4.Items(0).Checked = True
        ' Button28 removes the checked entries from the file and from the in-memory
        ' localwhitelist.
        Click(frm.Button28)
        Assert.Equal({work}, File.ReadAllLines(wlfile))
        Assert.DoesNotContain(afile, frm.localwhitelist)

        File.WriteAllText(Path.Combine(app, "logs", "scanlog-test.txt"), "x")
        ' Button31 deletes every log and empties the log list.
        Click(frm.Button31)
        Assert.Empty(Directory.GetFiles(Path.Combine(app, "logs")))
        Assert.Equal(0, frm.ListView3.Items.Count)
    End Sub
    <Fact>
    Public Sub StopEndsTheScanWithNothingListedOrLoggedAfter()
        Dim bad As New List(Of String)
        ' 3000 listed files keep the scan running long enough to stop it midway.
        For i = 1 To 3000
            bad.Add(Md5Of(Sample("f" & i & ".bin", "listed " & i & " " & Guid.NewGuid().ToString())))
        Next
        Db("viruslist", bad.ToArray())
        Db("reglist")
        frm.FolderBrowserDialog1.SelectedPath = work
        Run("loaddb") : Run("loadwhitelist")
        WithDialogs(Sub() Click(frm.Button4))
        ' Waits until more than 20 rows show, so the scan is well under way.
        Assert.True(WaitFor(Function() frm.ListView1.Items.Count > 20, 60))
        Click(frm.Button10)
        Dim listed = frm.ListView1.Items.Count
        ' Snapshot of each log's text right after the stop.
        Dim logs = Directory.GetFiles(Path.Combine(app, "logs")).ToDictionary(Function(f) f, Function(f) File.ReadAllText(f))
        ' The condition never holds, so this pumps messages for six seconds, letting any late
        ' Invoke from the scan thread run before the counts are compared.
        WaitFor(Function() False, 6)
        Assert.Equal(listed, frm.ListView1.Items.Count)
        Assert.Equal(logs, Directory.GetFiles(Path.Combine(app, "logs")).ToDictionary(Function(f) f, Function(f) File.ReadAllText(f)))
        ' The scan button no longer shows its stop text.
        Assert.NotEqual("Stop Scan", frm.Button6.Text)
        Assert.False(frm.isscanning)
    End Sub
End Class
