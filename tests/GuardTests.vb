Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' The real-time guards and the network guard, each acting on a file dropped,
''' a program started or a decoy changed while Form1 runs: the form is shown, so Form1_Load starts
''' the file guard, the behaviour guard and the firewall as the program does. The watched drive is
''' a folder of this test (%SystemDrive%).
''' </summary>
Public Class GuardTests
    Implements IDisposable

    Private ReadOnly work As String = Path.Combine(Path.GetTempPath(), "plxguard" & Guid.NewGuid().ToString("N"))
    Private ReadOnly drive As String = Path.Combine(work, "drive")
    Private oldDrive As String
    Private ReadOnly settings As Configuration.ApplicationSettingsBase = GetType(PrivoLix.Form1).Assembly.GetType("PrivoLix.My.MySettings").GetProperty("Default").GetValue(Nothing)
    Private ReadOnly saved As New Dictionary(Of String, Object)
    Private ReadOnly savedFiles As New Dictionary(Of String, String)
    Private ReadOnly started As New List(Of Process)
    Private ReadOnly sample As String = Path.Combine(drive, "downloads", "invoice.bin")
    Private frm As PrivoLix.Form1

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(drive, "downloads"))
        Directory.CreateDirectory(Path.Combine(Folder, "database"))
        File.WriteAllText(Path.Combine(work, "invoice.bin"), "MZ guard sample " & Guid.NewGuid().ToString())
        Dim lists As New Dictionary(Of String, String) From {
            {"viruslist", Md5Of(Path.Combine(work, "invoice.bin"))}, {"dailylist", New String("0"c, 32)},
            {"heurlist", String.Join(vbCrLf, Enumerable.Repeat("FF-FE-FD-FC-FB-FA,Test.Rule", 5))},
            {"heurblist", String.Join(vbCrLf, Enumerable.Repeat("FF-FE-FD-FC,Test.Script", 5))},
            {"malvendor", "CN=Nobody Test Vendor|Test.Vendor"}, {"reglist", "key|hkcu|Software\PlxGuardTest\None"},
            {"whitelist", New String("1"c, 32)}, {"dailywl", New String("1"c, 32)}, {"complist", "Guard Test Company Incorporated"}}
        For Each kv In lists
            Keep(Path.Combine(Folder, "database", kv.Key & ".xdb"), kv.Value)
        Next
        Keep(Path.Combine(Folder, "rules.xdb"), "")
        Keep(Path.Combine(Folder, "localwhitelist.xdb"), "")
        For Each n In {"first", "update", "fileguard", "behguard", "netguard", "fgaccess", "fgaction", "automode", "bgcloud", "ransomproc", "pro", "firewall"}
            saved(n) = settings(n)
        Next
        settings("first") = False : settings("update") = False : settings("automode") = False
        settings("fileguard") = True : settings("behguard") = True : settings("netguard") = True
        settings("fgaccess") = True : settings("bgcloud") = True : settings("ransomproc") = True
        settings("pro") = False : settings("firewall") = False
        oldDrive = Environment.GetEnvironmentVariable("SystemDrive")
        Environment.SetEnvironmentVariable("SystemDrive", drive)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each p In started
            If Not p.HasExited Then p.Kill()
        Next
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x IsNot frm).ToList()
            f.Close()
        Next
        If frm IsNot Nothing Then frm.Dispose()
        For Each kv In saved
            settings(kv.Key) = kv.Value
        Next
        ' The program's handlers save the settings the tests set: the saved file gets the old ones back.
        settings.Save()
        For Each kv In savedFiles
            If kv.Value Is Nothing Then File.Delete(kv.Key) Else File.WriteAllText(kv.Key, kv.Value)
        Next
        ' tests/run points %SystemDrive% at a folder of the tests: a watcher on "/" would walk /proc.
        Environment.SetEnvironmentVariable("SystemDrive", oldDrive)
        Directory.Delete(work, True)
    End Sub

    Private Sub Keep(file As String, text As String)
        savedFiles(file) = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
        ' An empty list stays empty: netwload reads every line of rules.xdb as "path|action".
        IO.File.WriteAllText(file, If(text = "", "", text & vbCrLf))
    End Sub

    ''' <summary>Starts the program as its user does: Form1_Load starts every guard. The main form is
    ''' Form1's default instance, the one the alerts and the network monitor address.</summary>
    Private Sub StartProgram()
        frm = PrivoLix.My.MyProject.Forms.Form1
        frm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks a button through its handler (the shields and settings pages are hidden tabs).</summary>
    Private Sub Click(name As String)
        Handler(frm, name)
    End Sub

    ''' <summary>Starts a copy of /bin/sleep under the given name, a program of this test's own. The copy
    ''' keeps the file's mode, so no other process (such as chmod) is needed.</summary>
    Private Function Run(name As String) As Process
        Dim exe = Path.Combine(work, name)
        If Not File.Exists(exe) Then File.Copy("/bin/sleep", exe)
        Dim p = Process.Start(New ProcessStartInfo(exe, "60") With {.UseShellExecute = False})
        started.Add(p)
        Return p
    End Function

    Private Shared Function Shown(Of T As Form)(Optional where As Func(Of T, Boolean) = Nothing) As T
        Dim found As T = Nothing
        WaitFor(Function()
                    found = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) where Is Nothing OrElse where(f))
                    Return found IsNot Nothing
                End Function, 60)
        Return found
    End Function

    <Theory>
    <InlineData("Quarantine")>
    <InlineData("Ask the User")>
    Public Sub FileGuardActsOnAListedFileDroppedUnderTheWatchedDrive(action As String)
        settings("fgaction") = action
        StartProgram()
        File.Copy(Path.Combine(work, "invoice.bin"), sample)

        If action = "Quarantine" Then
            Dim alert = Shown(Of PrivoLix.autoalert)()
            Assert.NotNull(alert)
            Assert.Equal(sample, alert.Label1.Text)
            Assert.False(File.Exists(sample))
            Assert.Contains(sample & "|", File.ReadAllText(Path.Combine(Folder, "quarantinedata.xdb")))
        Else
            Dim alert = Shown(Of PrivoLix.askalert)()
            Assert.NotNull(alert)
            Assert.Equal(sample, alert.Label1.Text)
            Assert.True(File.Exists(sample))
        End If
    End Sub

    <Fact>
    Public Sub FileGuardSwitchedOffLeavesADroppedFileAlone()
        settings("fgaction") = "Quarantine"
        StartProgram()
        Click("Button19_Click")
        Assert.False(CBool(settings("fileguard")))
        File.Copy(Path.Combine(work, "invoice.bin"), sample)
        Assert.False(WaitFor(Function() Application.OpenForms.OfType(Of PrivoLix.autoalert).Any(), 6))
        Assert.True(File.Exists(sample))
    End Sub

    <Fact>
    Public Sub BehaviourGuardAlertsOnAProgramStartedFromANewHiddenFile()
        StartProgram()
        Dim p = Run(".update-helper")
        Dim alert = Shown(Of PrivoLix.suspalert)(Function(f) f.alerttype = 4)
        Assert.NotNull(alert)
        Assert.Equal(Path.Combine(work, ".update-helper"), alert.Label1.Text)
        Assert.Equal(p.Id.ToString(), alert.Label2.Text)
    End Sub

    <Fact>
    Public Sub BehaviourGuardAlertsOnANewScriptStartedWithAnUnquotedPath()
        ' The script host is a copy of sh named as Windows' one; the script's path stands unquoted.
        Dim script = Path.Combine(work, "new.vbs"), host = Path.Combine(work, "wscript.exe")
        File.WriteAllText(script, "sleep 60; true" & vbLf)
        File.Copy("/bin/sh", host)
        StartProgram()
        started.Add(Process.Start(New ProcessStartInfo(host, script) With {.UseShellExecute = False}))
        Dim alert = Shown(Of PrivoLix.suspalert)(Function(f) f.alerttype = 3)
        Assert.NotNull(alert)
        Assert.Equal(script, alert.Label1.Text)
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub ARunEntryAddedWhileTheProgramRunsRaisesTheStartupAlert(replacing As Boolean)
        Const run As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
        ' Programs of this test's own, named with backslashes (MONO_IOMAP): the guard cuts a command
        ' at its first "/", a switch on Windows.
        Dim existing = Path.Combine(work, "existing-app.exe").Replace("/", "\"), added = Path.Combine(work, "added-app.exe").Replace("/", "\")
        File.WriteAllText(existing, "existing " & Guid.NewGuid().ToString())
        File.WriteAllText(added, "added " & Guid.NewGuid().ToString())
        Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(run)
            k.SetValue("PlxExisting", """" & existing & """ /minimized")
        End Using
        Try
            StartProgram()
            ' The guard has looked at the key a few times before another program adds the entry.
            WaitFor(Function() False, 8)
            ' Replacing an entry keeps the count of entries.
            Dim script = "var k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(@'" & run & "');" & If(replacing, " k.DeleteValue('PlxExisting');", "") & " k.SetValue('PlxAdded', @'" & added & "'); k.Close();"
            Process.Start(New ProcessStartInfo("csharp", "-e """ & script.Replace("'", "\""") & """") With {.UseShellExecute = False}).WaitForExit()
            Dim alert = Shown(Of PrivoLix.suspalert)(Function(f) f.alerttype = 2 AndAlso f.Visible)
            Assert.NotNull(alert)
            Assert.Equal(added, alert.Label1.Text)
        Finally
            Using k = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(run)
                k.DeleteValue("PlxExisting", False) : k.DeleteValue("PlxAdded", False)
            End Using
        End Try
    End Sub

    <Fact>
    Public Sub RansomwareGuardAlertsWhenTheDecoyChanges()
        StartProgram()
        Dim decoy = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "telvevikAR.doc")
        Assert.True(File.Exists(decoy))
        File.AppendAllText(decoy, "encrypted")
        Assert.NotNull(Shown(Of PrivoLix.ransomalert)())
    End Sub

    ''' <summary>Block on the ransomware alert, with no vault list (nothing was vaulted), ends and
    ''' forgets the processes it was given: a later alert blocks its own alone. It runs on a thread of
    ''' its own, whose Form1 is the one the alert addresses, so that a hang fails the test.</summary>
    <Fact>
    Public Sub RansomwareBlockWithoutAVaultListEndsAndForgetsItsProcesses()
        Keep(Path.Combine(Folder, "vault.xdb"), "")
        File.Delete(Path.Combine(Folder, "vault.xdb"))
        Dim left As List(Of String) = Nothing
        Dim block As New Threading.Thread(Sub()
                                              Dim main = PrivoLix.My.MyProject.Forms.Form1
                                              main.rproc.Add(Run("encrypting-app").Id.ToString())
                                              Harness.Click(New PrivoLix.ransomalert().Button2)
                                              left = main.rproc.ToList()
                                          End Sub) With {.IsBackground = True}
        block.SetApartmentState(Threading.ApartmentState.STA)
        block.Start()
        Assert.True(block.Join(20000))
        Assert.Empty(left)
    End Sub

    <Fact>
    Public Sub WmiStandInListsThisProcessWithItsPath()
        Dim wmi = PrivoLix.Wmi.GetObject("winmgmts:\\.\root\cimv2")
        Dim mine = CType(wmi.ExecQuery("Select * from Win32_Process where name = 'xunit.console.exe'"), IEnumerable).Cast(Of Object).Where(Function(p) p.Processid = Process.GetCurrentProcess().Id).ToList()
        Assert.Single(mine)
        Assert.Equal(Path.Combine(Folder, "xunit.console.exe"), mine(0).ExecutablePath)
    End Sub

    <Fact>
    Public Sub FirewallEndsABlockedProgramOnlyWhileTheNetworkGuardIsOn()
        Dim blocked = Path.Combine(work, "blocked-app")
        File.WriteAllText(Path.Combine(Folder, "rules.xdb"), blocked & "|block" & vbCrLf)
        settings("pro") = True : settings("firewall") = True
        StartProgram()
        Dim first = Run("blocked-app")
        Assert.True(WaitFor(Function() first.HasExited, 15))

        Click("Button12_Click")
        Assert.False(CBool(settings("netguard")))
        Assert.Equal("Disabled", frm.Button12.Text)
        Assert.Equal(Color.FromArgb(226, 63, 63), frm.Panel36.BackColor)
        Dim again = Run("blocked-app")
        Assert.False(WaitFor(Function() again.HasExited, 8))

        Click("Button12_Click")
        Assert.True(CBool(settings("netguard")))
        Assert.Equal("Enabled", frm.Button12.Text)
        Assert.True(WaitFor(Function() again.HasExited, 15))
    End Sub

    <Fact>
    Public Sub NetworkMonitorBlockAndAllowKeepRulesInStep()
        settings("pro") = True
        StartProgram()
        Run("monitored-app")
        Dim app = Path.Combine(work, "monitored-app")
        Click("Button33_Click")
        Dim monitor = Shown(Of PrivoLix.netmonitor)()
        Dim row = monitor.ListView1.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = app)
        row.Selected = True
        monitor.Button2.PerformClick()
        Assert.Contains(app & "|block", File.ReadAllLines(Path.Combine(Folder, "rules.xdb")))
        Assert.Contains(app, frm.blocklist)
        monitor.Button3.PerformClick()
        Assert.Contains(app & "|safe", File.ReadAllLines(Path.Combine(Folder, "rules.xdb")))
        Assert.DoesNotContain(app, frm.blocklist)
        Assert.Contains(app, frm.safelist)
    End Sub

    <Fact>
    Public Sub WithoutProTheFirewallStaysOffAndBuyproShows()
        StartProgram()
        frm.CheckBox11.Checked = True
        Assert.False(frm.CheckBox11.Checked)
        Assert.False(CBool(settings("firewall")))
        Assert.NotNull(Shown(Of PrivoLix.Buypro)())
        Application.OpenForms.OfType(Of PrivoLix.Buypro).Single().Close()
        Click("Button33_Click")
        Assert.NotNull(Shown(Of PrivoLix.Buypro)())
        Assert.Empty(Application.OpenForms.OfType(Of PrivoLix.netmonitor))
    End Sub
End Class
