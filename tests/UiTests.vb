Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Xunit

' 004_PrivoLix main window: status from the shields, settings that persist, the tray menu, languages.
<Collection("programs")>
Public Class UiTests
    Implements IDisposable

    Private ReadOnly s As PrivoLix.My.MySettings = PrivoLix.My.MySettings.Default
    Private ReadOnly f As PrivoLix.Form1
    Private ReadOnly saved As Object()
    Private ReadOnly savedFiles As New Dictionary(Of String, String)

    ' Windows always has these keys; the window's code opens them without creating them.
    Public Sub New()
        Registry.ClassesRoot.CreateSubKey("Folder\Shell").Close()
        Registry.ClassesRoot.CreateSubKey("*\Shell").Close()
        For Each k As RegistryKey In {Registry.LocalMachine, Registry.CurrentUser}
            k.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run").Close()
            k.CreateSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce").Close()
        Next
        Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit").Close()
        For Each p As String In {"StandardProfile", "PublicProfile"}
            Registry.LocalMachine.CreateSubKey("SYSTEM\CurrentControlSet\Services\SharedAccess\Parameters\FirewallPolicy\" & p).SetValue("EnableFirewall", 0)
        Next
        ' Sound database lists, so that Form1_Load starts no repair download.
        Directory.CreateDirectory(Path.Combine(Folder, "database"))
        For Each l As String In {"heurlist", "heurblist", "viruslist", "dailylist", "malvendor", "reglist", "whitelist", "dailywl", "complist"}
            Dim file As String = Path.Combine(Folder, "database", l & ".xdb")
            savedFiles(file) = If(IO.File.Exists(file), IO.File.ReadAllText(file), Nothing)
            IO.File.WriteAllText(file, String.Join(vbCrLf, Enumerable.Repeat("FF-FE-FD-FC-FB-FA,Test.Rule", 5)) & vbCrLf)
        Next
        saved = {s.update, s.fileguard, s.behguard, s.netguard, s.fgsound, s.lang, s.rightclickscan, s.first}
        s.update = False : s.first = False
        f = New PrivoLix.Form1()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        f.Dispose()
        s.update = saved(0) : s.fileguard = saved(1) : s.behguard = saved(2) : s.netguard = saved(3) : s.fgsound = saved(4) : s.lang = saved(5) : s.rightclickscan = saved(6) : s.first = saved(7)
        s.Save()
        File.Delete(Path.Combine(Folder, "language", "Test.lng"))
        File.Delete(Path.Combine(Folder, "currentlng.dat"))
        For Each kv In savedFiles
            If kv.Value Is Nothing Then File.Delete(kv.Key) Else File.WriteAllText(kv.Key, kv.Value)
        Next
    End Sub

    <Fact>
    Public Sub TheWindowStartsAndShowsTheShieldsStatus()
        s.fileguard = True : s.behguard = True : s.netguard = True
        f.Show()
        Assert.Equal("You are secure!", f.Label10.Text)
        Assert.Equal("Protection is correctly functioning.", f.NotifyIcon1.Text)

        Click(f.Label3)
        Assert.True(f.shieldstab.Visible)
        f.Button19.PerformClick()
        Assert.False(s.fileguard)
        Assert.Equal("You are partially protected!", f.Label10.Text)
        Assert.Equal("Some protection shields are disabled.", f.Label34.Text)
        f.Button18.PerformClick()
        s.netguard = False
        f.Button19.PerformClick() ' file guard on and off again: all three are off now
        f.Button19.PerformClick()
        Assert.Equal("You are not secure!", f.Label10.Text)
        Assert.Equal("Protection is not correctly functioning.", f.NotifyIcon1.Text)
    End Sub

    <Fact>
    Public Sub ASettingChangedInTheWindowPersists()
        s.fgsound = False
        f.Show()
        f.Button7.PerformClick()
        Click(f.Label12)
        Assert.Equal(0, f.procsettab.Parent.Controls.GetChildIndex(f.procsettab))
        f.CheckBox12.Checked = True
        s.Reload()
        Assert.True(s.fgsound)
    End Sub

    <Fact>
    Public Sub AFreshInstallKeepsEveryDefaultThroughItsFirstSave()
        s.Save()
        Dim config = New DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)).GetFiles("user.config", SearchOption.AllDirectories).OrderBy(Function(c) c.LastWriteTime).Last().FullName
        Dim kept = File.ReadAllText(config)
        Try
            File.Delete(config)
            s.Reload()
            ' The first start (loadsettings) reads first, upgrades and saves.
            Assert.True(s.first)
            s.Upgrade()
            s.first = False
            s.Save()
            s.Reload()
            Assert.Equal({"25MB", "10MB", "High"}, {s.scansize, s.fgsize, s.scanhlevel})
        Finally
            File.WriteAllText(config, kept)
            s.Reload()
        End Try
    End Sub

    <Fact>
    Public Sub AnExpiredProShowsBuyNowBesideTheLicenseCaption()
        s.pro = True : s.protime = Now.AddDays(-1).ToString()
        f.Show()
        Dim caption = f.Label13.Text
        Raise(f.Timer5, "OnTick")
        Assert.False(s.pro)
        Assert.Equal("Buy Now", f.Label14.Text)
        Assert.Equal(caption, f.Label13.Text)
    End Sub

    <Fact>
    Public Sub TheTrayMenuOpensTheSettingsPage()
        f.Show()
        f.Hide()
        f.EnableGameModeToolStripMenuItem.PerformClick()
        Assert.True(f.Visible)
        Assert.True(f.settingstab.Visible)
        Assert.Equal(0, f.Controls.GetChildIndex(f.settingstab))
    End Sub

    <Fact>
    Public Sub ChoosingALanguageAppliesItsCaptions()
        s.rightclickscan = False
        File.WriteAllText(Path.Combine(Folder, "language", "Test.lng"), "[Form1]" & vbCrLf & "Button7=EINSTELLUNGEN" & vbCrLf & "MenuItem1=Oeffnen" & vbCrLf)
        f.Show()
        f.ComboBox1.SelectedItem = "Test"
        Assert.Equal("EINSTELLUNGEN", f.Button7.Text)
        f.NotifyIcon1.ContextMenuStrip.Show()
        Assert.Equal("Oeffnen", f.ToolStripMenuItem1.Text)
        Assert.Equal("Test", s.lang)
    End Sub
End Class
