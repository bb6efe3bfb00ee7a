' Saves each options-panel control to My.Settings as soon as it changes, mapping combo box text to
' fixed stored values and switching the matching watcher, timer or thread on or off with it.
' Handlers that touch live protection check loadset first, so while it is False a change is
' neither saved nor acted on. The remaining routines prepare the engines: prepproc, prepreg with
' loadbh, and netwload fill the shared lists localwhitelist, behdb, safelist, blocklist and
' database2 from running processes, Run keys and rules.xdb, then start the fileguard,
' behaviorguard and firewallth background threads. checkiniscan chooses between rebuilding from
' the live system and the normal start path, and in prepreg it holds back the behavior thread.
Imports System.IO
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub ComboBox3_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox3.SelectedIndexChanged
        ' Each branch stores a fixed English label rather than the combo text, so the saved value
        ' stays the same whatever text the list shows; text matching none of the four fields falls
        ' through to "High Priority".
        If ComboBox3.Text = HighestP Then
            My.Settings.scanprior = "Highest Priority"
            My.Settings.Save()

        ElseIf ComboBox3.Text = NormalP Then
            My.Settings.scanprior = "Normal Priority"
            My.Settings.Save()
        ElseIf ComboBox3.Text = LowestP Then

            My.Settings.scanprior = "Lowest Priority"
            My.Settings.Save()

        ElseIf ComboBox3.Text = LowP Then
            My.Settings.scanprior = "Low Priority"
            My.Settings.Save()

        Else
            My.Settings.scanprior = "High Priority"
            My.Settings.Save()

        End If

    End Sub

    Private Sub CheckBox10_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox10.CheckedChanged
        ' No loadset check here, so a change to Checked made in code also raises this handler and
        ' is written to the settings at once.
        If CheckBox10.Checked = True Then
            My.Settings.cleanauto = True
        Else
            My.Settings.cleanauto = False

        End If
        My.Settings.Save()
    End Sub


    Private Sub CheckBox26_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox26.CheckedChanged
        ' Guarded by loadset: while it is False the box can change without saving or starting or
        ' stopping Timer3.
        If loadset = True Then
            If CheckBox26.Checked = True Then
                My.Settings.sche = True
                ' Turning scheduling on records the current time as lastautoscan, so that value
                ' marks when the schedule was enabled; Timer3 runs only while the box is checked.
                My.Settings.lastautoscan = Date.Now
                Timer3.Start()
            Else
                My.Settings.sche = False
                Timer3.Stop()
            End If
            My.Settings.Save()
        End If
    End Sub

    Private Sub ComboBox9_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox9.SelectedIndexChanged
        ' Text matching neither daily nor monthly is stored as "Weekly", so any other entry counts
        ' as weekly.
        If ComboBox9.Text = daily Then
            My.Settings.schetime = "Daily"

        ElseIf ComboBox9.Text = monthly Then
            My.Settings.schetime = "Monthly"
        Else
            My.Settings.schetime = "Weekly"

        End If
        My.Settings.Save()

    End Sub

    Private Sub CheckBox15_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox15.CheckedChanged
        If CheckBox15.Checked = True Then
            My.Settings.fgexe = True
        Else
            My.Settings.fgexe = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub ComboBox8_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox8.SelectedIndexChanged


        ' Any text other than the low or medium field stores "High".
        If ComboBox8.Text = low Then
            My.Settings.fghlevel = "Low"
            My.Settings.Save()
        ElseIf ComboBox8.Text = medium Then
            My.Settings.fghlevel = "Medium"
            My.Settings.Save()
        Else
            My.Settings.fghlevel = "High"
            My.Settings.Save()
        End If

    End Sub

    Private Sub CheckBox14_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox14.CheckedChanged


        If CheckBox14.Checked = True Then
            My.Settings.fgheur = True
        Else
            My.Settings.fgheur = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox12_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox12.CheckedChanged

        If CheckBox12.Checked = True Then
            My.Settings.fgsound = True
        Else
            My.Settings.fgsound = False
        End If
        My.Settings.Save()
    End Sub


    Private Sub ComboBox4_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox4.SelectedIndexChanged


        ' The four actions map to fixed stored names; text matching none of the first three stores
        ' "Clean".
        If ComboBox4.Text = Askuser Then
            My.Settings.fgaction = "Ask the User"
            My.Settings.Save()
        ElseIf ComboBox4.Text = Quarantine1 Then
            My.Settings.fgaction = "Quarantine"
            My.Settings.Save()

        ElseIf ComboBox4.Text = Remove Then
            My.Settings.fgaction = "Remove"
            My.Settings.Save()
        Else
            My.Settings.fgaction = "Clean"
            My.Settings.Save()

        End If
    End Sub
    Private Sub CheckBox25_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox25.CheckedChanged
        ' With loadset True, the on-access choice also switches FileSystemWatcher1 at once, so
        ' file events stop as soon as the box is cleared.
        If loadset = True Then
            If CheckBox25.Checked = True Then
                My.Settings.fgaccess = True
                FileSystemWatcher1.EnableRaisingEvents = True
            Else
                My.Settings.fgaccess = False
                FileSystemWatcher1.EnableRaisingEvents = False

            End If
            My.Settings.Save()
        End If
    End Sub

    Private Sub CheckBox13_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox13.CheckedChanged
        If CheckBox13.Checked = True Then

            My.Settings.fgsizet = True
        Else
            My.Settings.fgsizet = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub ComboBox5_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox5.SelectedIndexChanged

        ' Stored as the raw combo text, unlike the other combos, so the setting holds whatever the
        ' list displays.
        My.Settings.fgsize = ComboBox5.Text
        My.Settings.Save()
    End Sub
    Private Sub CheckBox21_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox21.CheckedChanged
        If CheckBox21.Checked = True Then

            My.Settings.bgstartup = True
        Else
            My.Settings.bgstartup = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub CheckBox19_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox19.CheckedChanged
        ' Only acts when loadset is True; the stored flag and the call to EnableDACLProtection or
        ' RemoveDACLProtection change together.
        If loadset = True Then
            If CheckBox19.Checked = True Then
                My.Settings.bgselfdef = True
                EnableDACLProtection()
            Else
                My.Settings.bgselfdef = False
                RemoveDACLProtection()
            End If
            My.Settings.Save()
        End If

    End Sub
    Private Sub CheckBox27_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox27.CheckedChanged
        If CheckBox27.Checked = True Then

            My.Settings.bgscript = True
        Else
            My.Settings.bgscript = False
        End If
        My.Settings.Save()
    End Sub

    Private Sub CheckBox16_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox16.CheckedChanged
        If CheckBox16.Checked = True Then

            ' Checking this turns FileSystemWatcher3 on directly; Button18 later re-reads
            ' ransomproc to decide whether that watcher restarts.
            My.Settings.ransomproc = True
            FileSystemWatcher3.EnableRaisingEvents = True
        Else
            My.Settings.ransomproc = False
            FileSystemWatcher3.EnableRaisingEvents = False

        End If
        My.Settings.Save()
    End Sub
    Private Sub Button32_Click(sender As Object, e As EventArgs) Handles Button32.Click
        vault.Show()

    End Sub

    Private Sub CheckBox18_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox18.CheckedChanged
        If CheckBox18.Checked = True Then

            My.Settings.bgcloud = True
        Else
            My.Settings.bgcloud = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub CheckBox23_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox23.CheckedChanged
        If CheckBox23.Checked = True Then

            My.Settings.bgsound = True
        Else
            My.Settings.bgsound = False
        End If
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Returns True only when EnableFirewall equals 1 under both the standard and the public
    ''' profile; the registry value is held as a string and converted for the numeric comparison,
    ''' and And evaluates both sides.
    ''' </summary>
    Function firewallenabled()
        Dim val1 As String = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\SharedAccess\Parameters\FirewallPolicy\StandardProfile").GetValue("EnableFirewall")
        Dim val2 As String = My.Computer.Registry.LocalMachine.OpenSubKey("SYSTEM\CurrentControlSet\Services\SharedAccess\Parameters\FirewallPolicy\PublicProfile").GetValue("EnableFirewall")
        If val1 = 1 And val2 = 1 Then
            Return True
        Else
            Return False

        End If

    End Function

    Private Sub CheckBox17_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox17.CheckedChanged
        ' Only the firewall state is changed here; nothing is saved to My.Settings.
        If loadset = True Then
            If CheckBox17.Checked = True Then


                Try

                    ' Shell starts netsh hidden and returns without waiting, so the catch only
                    ' sees a failure to launch the process, not an error reported by netsh.
                    Shell("netsh firewall set opmode enable", AppWinStyle.Hide)

                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)


                End Try

            Else
                Try

                    Shell("netsh firewall set opmode disable", AppWinStyle.Hide)
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical)

                End Try

            End If
        End If

    End Sub
    Private Sub CheckBox11_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox11.CheckedChanged
        If loadset = True Then
            ' Firewall monitoring needs My.Settings.pro: without it the box is cleared again,
            ' Buypro is shown and nothing is saved.
            If My.Settings.pro = True Then
                If CheckBox11.Checked = True Then
                    My.Settings.firewall = True

                Else
                    My.Settings.firewall = False

                End If
                My.Settings.Save()
            Else

                CheckBox11.Checked = False
                Buypro.Show()
            End If
        End If

    End Sub
    Private Sub Button33_Click(sender As Object, e As EventArgs) Handles Button33.Click
        ' The network monitor window opens only with pro set; otherwise the purchase form is shown
        ' instead.
        If My.Settings.pro = True Then
            netmonitor.Show()
        Else
            Buypro.Show()

        End If

    End Sub

    Private Sub CheckBox20_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox20.CheckedChanged
        If CheckBox20.Checked = True Then
            My.Settings.fwsound = True
        Else
            My.Settings.fwsound = False
        End If
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Starts file protection along one of three paths. With checkiniscan True and the compatible
    ''' marker present, the marker is consumed, isscanning is set and initialscana runs on an
    ''' above-normal background thread while initialscan is shown; rtpthread is not started on this
    ''' path. With checkiniscan True and no marker, running processes are recorded as the local
    ''' whitelist before rtpthread starts. With checkiniscan False, rtpthread starts directly.
    ''' </summary>
    Sub prepproc()
        If checkiniscan = True Then
            If File.Exists(Application.StartupPath & "\compatible") Then

                ' Deleting the marker first means the next call with checkiniscan True takes the
                ' whitelist path instead.
                File.Delete(Application.StartupPath & "\compatible")
                isscanning = True
                Dim initializationscan As New Thread(AddressOf initialscana)
                initializationscan.IsBackground = True

                initializationscan.Priority = ThreadPriority.AboveNormal
                initializationscan.Start()
                initialscan.Show()
            Else
                Dim o As Object
                Dim pname As Object
                ' Opening the writer this way replaces any existing localwhitelist.xdb, so the
                ' file ends up holding only the paths newly added to localwhitelist in this loop.
                Dim W As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb")

                Dim objw = GetObject("winmgmts:\\.\root\cimv2")
                o = objw.ExecQuery("Select * from Win32_Process ")


                ' Any error raised while reading a process is passed over, so the loop goes on
                ' with the remaining processes.
                On Error Resume Next
                For Each pname In o
                    If Not pname.ExecutablePath.ToString = "" Then
                        ' The Contains check keeps the list and the file free of duplicates; two
                        ' processes from one executable give a single line.
                        If Not localwhitelist.Contains(pname.ExecutablePath.ToString) Then
                            localwhitelist.Add(pname.ExecutablePath.ToString)

                            W.WriteLine(pname.ExecutablePath.ToString)

                        End If
                    End If
                Next
                W.Close()
                fileguard = New Thread(AddressOf rtpthread)
                fileguard.IsBackground = True

                fileguard.Priority = ThreadPriority.Normal
                fileguard.Start()
            End If
        Else

            fileguard = New Thread(AddressOf rtpthread)
            fileguard.IsBackground = True

            fileguard.Priority = ThreadPriority.Normal
            fileguard.Start()
        End If

    End Sub
    ''' <summary>
    ''' Seeds behdb with every distinct executable path of running processes, then with the script
    ''' path of each running wscript.exe host; nothing is written to disk.
    ''' </summary>
    Sub loadbh()
        Dim objw = GetObject("winmgmts:\\.\root\cimv2")


        Dim o = objw.ExecQuery("Select * from Win32_Process ")
        Dim p

        On Error Resume Next
        For Each p In o
            If Not p.ExecutablePath.ToString = "" Then
                If Not behdb.Contains(p.ExecutablePath.ToString) Then
                    behdb.Add(p.ExecutablePath.ToString)
                End If
            End If
        Next

        Dim objWMIService = GetObject("WinMgmts:Root\Cimv2")
        Dim objItems = objWMIService.ExecQuery("Select * From Win32_Process where name = 'wscript.exe'")
        Dim objItem
        Dim myval$
        Dim mysplit$()
        ' One iteration per running wscript.exe; the query filters by that name, so other script
        ' hosts are not included.
        For Each objItem In objItems
            On Error Resume Next

            myval$ = objItem.CommandLine
            ' The script is the first argument after the host.
            mysplit = scriptargs(myval$)
            If Not mysplit(1) = vbNullString Then
                If Not behdb.Contains(mysplit(1)) Then
                    behdb.Add(mysplit(1))
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Builds behdb from running processes through loadbh, then from the Run and RunOnce keys of
    ''' both LocalMachine and CurrentUser, and finally starts behaviorthread below normal priority,
    ''' only when checkiniscan is False. A key that does not exist opens as Nothing and is skipped.
    ''' All four loops apply the same normalisation.
    ''' </summary>
    Sub prepreg()
        loadbh()

        Dim runkey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        Dim runkey2 As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run")
        Dim runoncekey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce")
        Dim runoncekey2 As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce")

        If runkey Is Nothing Then
        Else
            For i As Integer = 0 To runkey.ValueCount - 1
                ' Each value is reduced to a path: quotes are removed and anything from the first
                ' slash on is dropped, so "C:\Tools\app.exe" in quotes becomes C:\Tools\app.exe
                ' and switches written with a slash are cut off.
                Dim s As String = runkey.GetValue(runkey.GetValueNames(i), "").ToString
                If s.Contains("""") Then
                    s = s.Replace("""", "")
                End If
                If s.Contains("/") Then
                    Dim st As String() = s.Split("/")
                    s = st(0)
                End If

                ' Only new entries are added, keeping behdb free of duplicates across processes
                ' and all four keys.
                If behdb.Contains(s) Then


                Else
                    behdb.Add(s)
                End If

            Next
            runkey.Close()
        End If
        If runkey2 Is Nothing Then
        Else
            For o As Integer = 0 To runkey2.ValueCount - 1
                Dim s As String = runkey2.GetValue(runkey2.GetValueNames(o), "").ToString
                If s.Contains("""") Then
                    s = s.Replace("""", "")
                End If
                If s.Contains("/") Then
                    Dim st As String() = s.Split("/")
                    s = st(0)
                End If

                If behdb.Contains(s) Then

                Else
                    behdb.Add(s)

                End If

            Next
            runkey2.Close()
        End If

        If runoncekey Is Nothing Then

        Else
            For o As Integer = 0 To runoncekey.ValueCount - 1
                Dim s As String = runoncekey.GetValue(runoncekey.GetValueNames(o), "").ToString
                If s.Contains("""") Then
                    s = s.Replace("""", "")
                End If
                If s.Contains("/") Then
                    Dim st As String() = s.Split("/")
                    s = st(0)
                End If

                If behdb.Contains(s) Then


                Else
                    behdb.Add(s)
                End If

            Next

            runoncekey.Close()
        End If

        If runoncekey2 Is Nothing Then
        Else
            For o As Integer = 0 To runoncekey2.ValueCount - 1
                Dim s As String = runoncekey2.GetValue(runoncekey2.GetValueNames(o), "").ToString
                If s.Contains("""") Then
                    s = s.Replace("""", "")
                End If
                If s.Contains("/") Then
                    Dim st As String() = s.Split("/")
                    s = st(0)
                End If

                If behdb.Contains(s) Then

                Else
                    behdb.Add(s)
                End If

            Next
            runoncekey2.Close()
        End If
        ' The catch swallows any failure to create or start the thread, so this step never makes
        ' prepreg throw.
        Try
            If checkiniscan = False Then


                behaviorguard = New Thread(AddressOf behaviorthread)
                behaviorguard.IsBackground = True

                behaviorguard.Priority = ThreadPriority.BelowNormal
                behaviorguard.Start()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Loads the network rule lists and then starts firewallengine in both cases. With checkiniscan
    ''' True it writes a fresh rules.xdb marking every running executable as safe; otherwise it
    ''' reads rules.xdb back, one path|verdict pair per line.
    ''' </summary>
    Sub netwload()
        Dim o As Object
        Dim pname As Object

        If checkiniscan = True Then
            Dim w As New StreamWriter(Application.StartupPath & "\rules.xdb")
            Dim objw = GetObject("winmgmts:\\.\root\cimv2")
            o = objw.ExecQuery("Select * from Win32_Process")


            On Error Resume Next
            For Each pname In o
                If Not pname.ExecutablePath.ToString = "" Then
                    If Not safelist.Contains(pname.ExecutablePath.ToString) Then

                        safelist.Add(pname.ExecutablePath.ToString)

                        ' Lines take the form path|safe, the same layout the read branch splits on
                        ' the pipe.
                        w.WriteLine(pname.ExecutablePath.ToString & "|" & "safe")

                    End If
                End If

            Next
            w.Close()


        Else

            ' This branch has no error handling, so rules.xdb has to exist and each line has to
            ' contain a pipe for value(1) to be read.
            Dim st As New StreamReader(Application.StartupPath & "\rules.xdb")
            While (st.Peek > -1)
                Dim value As String() = st.ReadLine().Split("|")
                ' The verdict is compared in lower case, so a line such as C:\Apps\tool.exe|BLOCK
                ' adds C:\Apps\tool.exe to both blocklist and database2; any other verdict,
                ' including safe, puts the path in safelist.
                If value(1).ToLower() = "block" Then
                    blocklist.Add(value(0))
                    database2.Add(value(0))

                Else
                    safelist.Add(value(0))


                End If

            End While
            st.Close()
        End If
        ' Runs after either branch, so the firewall thread starts with the lists already filled.
        firewallth = New Thread(AddressOf firewallengine)
        firewallth.IsBackground = True
        firewallth.Priority = ThreadPriority.BelowNormal

        firewallth.Start()

    End Sub

    ''' <summary>
    ''' Toggles file protection from the button's current caption: Enable switches it off and shows
    ''' red, anything else switches it on and shows green. Re-enabling restores FileSystemWatcher1
    ''' only if fgaccess is set, so the watcher follows both settings. actioncentercheck runs after
    ''' either branch.
    ''' </summary>
    Private Sub Button19_Click(sender As Object, e As EventArgs) Handles Button19.Click
        If Button19.Text = Enable Then
            Button19.Text = Disabled

            Button19.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
            Panel34.BackColor = Color.FromArgb(226, 63, 63)
            My.Settings.fileguard = False
            FileSystemWatcher1.EnableRaisingEvents = False

        Else
            My.Settings.fileguard = True
            Button19.Text = Enable
            Button19.FlatAppearance.BorderColor = Color.FromArgb(28, 147, 64)
            Panel34.BackColor = Color.FromArgb(28, 147, 64)
            If My.Settings.fgaccess Then
                FileSystemWatcher1.EnableRaisingEvents = True
            Else
                FileSystemWatcher1.EnableRaisingEvents = False

            End If

        End If
        actioncentercheck()
    End Sub

    ''' <summary>
    ''' Same toggle for behavior protection: the Enable caption turns it off and stops
    ''' FileSystemWatcher3, otherwise it turns on and the watcher restarts only when ransomproc is
    ''' set. actioncentercheck runs after either branch.
    ''' </summary>
    Private Sub Button18_Click(sender As Object, e As EventArgs) Handles Button18.Click
        If Button18.Text = Enable Then
            Button18.Text = Disabled

            Button18.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
            Panel35.BackColor = Color.FromArgb(226, 63, 63)
            My.Settings.behguard = False
            FileSystemWatcher3.EnableRaisingEvents = False

        Else
            My.Settings.behguard = True
            Button18.Text = Enable
            Button18.FlatAppearance.BorderColor = Color.FromArgb(28, 147, 64)
            Panel35.BackColor = Color.FromArgb(28, 147, 64)
            If My.Settings.ransomproc Then
                FileSystemWatcher3.EnableRaisingEvents = True
            Else
                FileSystemWatcher3.EnableRaisingEvents = False

            End If

        End If
        actioncentercheck()
    End Sub

End Class
