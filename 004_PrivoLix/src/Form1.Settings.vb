' Loads the stored settings into the settings page and reapplies the side effects each one
' controls: the right-click shell entries in the registry, a scheduled startup task, several
' timers, two file system watchers and the DACL protection routine. loadsettings runs with "load"
' for the first-run steps, the pending language file and the red shield buttons, and with "reset"
' after Button21 has rewritten every setting to its default. The shared loadset flag is False
' while loadsettings assigns control values, so the handlers that test it skip their work during
' that time. Handlers that do not test it write and save their setting on every assignment,
' including those made during loading. Each change handler writes one setting and then calls
' My.Settings.Save.
Imports System.IO
Imports Microsoft.Win32
Imports System.Reflection

Partial Public Class Form1
    Inherits Form

    Private Sub loadsettings(ByVal type1 As String)
        ' Clearing loadset first makes the guarded CheckedChanged handlers ignore the control
        ' assignments below. It becomes True again only on the last line.
        loadset = False
        If type1 = "load" Then
            ' Upgrade may replace first with a value stored earlier. Only when first is still True
            ' after that is checkiniscan set.
            If My.Settings.first = True Then
                My.Settings.Upgrade()
                If My.Settings.first = True Then
                    checkiniscan = True
                End If
                ' Clearing first means later loads skip this block once the settings are saved.
                My.Settings.first = False
                ' OpenSubKey returns Nothing for a missing key, and writing under
                ' HKEY_CLASSES_ROOT can be refused. Either failure ends up in the empty Catch, so
                ' loading continues, possibly with only some of the keys written.
                Try
                    If My.Settings.rightclickscan = True Then
                        ' Builds Folder\Shell\telvevik_context with an Icon taken from the entry
                        ' assembly and menu text from contextmenuitem, then adds its Command
                        ' subkey. CreateSubKey results are closed at once, and each key is
                        ' reopened writable by path. The parent key must exist before Command can
                        ' be created under it.
                        Dim rkey As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
                        rkey.CreateSubKey("telvevik_context").Close()
                        rkey.Close()
                        rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
                        rkey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                        rkey.SetValue("MUIVerb", contextmenuitem)
                        rkey.CreateSubKey("Command").Close()
                        rkey.Close()
                        rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
                        ' The empty name sets the key's default value, which is the command line.
                        ' Explorer replaces %1 with the clicked folder's path; each path is quoted,
                        ' so one with spaces stays one argument.
                        rkey.SetValue("", """" & Application.StartupPath & "\shellfolder.exe"" ""%1""")
                        rkey.Close()
                        ' The same three keys under "*", which applies to every file type, point
                        ' at shellfile.exe instead of shellfolder.exe.
                        Dim rkey2 As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
                        rkey2.CreateSubKey("telvevik_context").Close()
                        rkey2.Close()
                        rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
                        rkey2.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                        rkey2.SetValue("MUIVerb", contextmenuitem)
                        rkey2.CreateSubKey("Command").Close()
                        rkey2.Close()
                        rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
                        rkey2.SetValue("", """" & Application.StartupPath & "\shellfile.exe"" ""%1""")
                        rkey2.Close()
                    End If
                Catch ex As Exception

                End Try
            End If
            ' A pending currentlng.dat overrides the stored language, and the file is deleted so
            ' that this happens only once.
            If IO.File.Exists(Application.StartupPath & "\currentlng.dat") = True Then
                My.Settings.lang = IO.File.ReadAllText(Application.StartupPath & "\currentlng.dat")
                IO.File.Delete(Application.StartupPath & "\currentlng.dat")
            End If
            ' When the selection changes, this raises ComboBox1_SelectedIndexChanged, which does
            ' not check loadset. That handler saves the language and calls load_lng("load") before
            ' the call below runs.
            ComboBox1.SelectedItem = My.Settings.lang
            load_lng(type1)
        End If
        ' Environ gives a drive such as "C:", so the added separator (a backslash on Windows) makes
        ' the watcher path the drive root, "C:\".
        FileSystemWatcher1.Path = Environ("SystemDrive") & IO.Path.DirectorySeparatorChar
        ' FileSystemWatcher3 watches the Documents folder. It only raises events when ransomproc
        ' enables it further down.
        FileSystemWatcher3.Path = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        Label5.Text = lastupdcheck & " " & My.Settings.ls
        Label3.Text = mngshields
        ' pro decides both the Label14 text and whether Timer5 runs.
        If My.Settings.pro = True Then
            Label14.Text = mnglic
            Timer5.Start()
        Else
            Label14.Text = buynow
            Timer5.Stop()
        End If
        ' The startup task is created or deleted on every pass, so the scheduled task follows the
        ' stored setting each time settings load.
        If My.Settings.startup = True Then
            CheckBox1.Checked = True
            addTask()
        Else
            CheckBox1.Checked = False
            deleteTask()
        End If
        If My.Settings.rightclickscan = True Then
            CheckBox2.Checked = True
            Timer6.Start()
        Else
            CheckBox2.Checked = False
            Timer6.Stop()
        End If
        If My.Settings.automode = True Then
            CheckBox3.Checked = True
        Else
            CheckBox3.Checked = False
        End If
        If My.Settings.dashboard = True Then
            CheckBox28.Checked = True
        Else
            CheckBox28.Checked = False
        End If
        If My.Settings.passwordset = True Then
            CheckBox24.Checked = True
        Else
            CheckBox24.Checked = False
        End If
        If My.Settings.update = True Then
            CheckBox4.Checked = True
            Timer4.Start()
        Else
            CheckBox4.Checked = False
            Timer4.Stop()
        End If
        If My.Settings.updatelog = True Then
            CheckBox22.Checked = True
        Else
            CheckBox22.Checked = False
        End If
        If My.Settings.scanheur = True Then
            CheckBox8.Checked = True
        Else
            CheckBox8.Checked = False
        End If
        ' Levels are stored as fixed English words and shown as the strings low, medium and high.
        ' Any other stored value, including an empty one, selects high. For example, "Medium"
        ' selects medium and "" selects high.
        If My.Settings.scanhlevel = "Low" Then
            ComboBox7.SelectedItem = low
        ElseIf My.Settings.scanhlevel = "Medium" Then
            ComboBox7.SelectedItem = medium
        Else
            ComboBox7.SelectedItem = high
        End If
        If My.Settings.scanexe = True Then
            CheckBox7.Checked = True
        Else
            CheckBox7.Checked = False
        End If
        If My.Settings.scanlog = True Then
            CheckBox6.Checked = True
        Else
            CheckBox6.Checked = False
        End If
        ' The stored size text, such as "25MB", is matched against the combo's items by equality.
        ComboBox2.SelectedItem = My.Settings.scansize
        If My.Settings.scansizet = True Then
            CheckBox5.Checked = True
        Else
            CheckBox5.Checked = False
        End If
        If My.Settings.scanpriort = True Then
            CheckBox9.Checked = True
        Else
            CheckBox9.Checked = False
        End If
        ' Priority strings not matched here, including the reset default "High Priority", fall
        ' through to HighP.
        If My.Settings.scanprior = "Normal Priority" Then
            ComboBox3.SelectedItem = NormalP
        ElseIf My.Settings.scanprior = "Low Priority" Then
            ComboBox3.SelectedItem = LowP
        ElseIf My.Settings.scanprior = "Highest Priority" Then
            ComboBox3.SelectedItem = HighestP
        ElseIf My.Settings.scanprior = "Lowest Priority" Then
            ComboBox3.SelectedItem = LowestP
        Else
            ComboBox3.SelectedItem = HighP
        End If
        If My.Settings.cleanauto = True Then
            CheckBox10.Checked = True
        Else
            CheckBox10.Checked = False
        End If
        ' Any schedule value other than "Monthly" or "Daily" selects weekly, which matches the
        ' reset default "Weekly".
        If My.Settings.schetime = "Monthly" Then
            ComboBox9.SelectedItem = monthly
        ElseIf My.Settings.schetime = "Daily" Then
            ComboBox9.SelectedItem = daily
        Else
            ComboBox9.SelectedItem = weekly
        End If
        If My.Settings.sche = True Then
            CheckBox26.Checked = True
            Timer3.Start()
        Else
            CheckBox26.Checked = False
            Timer3.Stop()
        End If
        If My.Settings.dashboard = True Then
            CheckBox28.Checked = True
        Else
            CheckBox28.Checked = False
        End If
        If My.Settings.fwsound = True Then
            CheckBox20.Checked = True
        Else
            CheckBox20.Checked = False
        End If
        If My.Settings.firewall = True Then
            CheckBox11.Checked = True
        Else
            CheckBox11.Checked = False
        End If
        ' CheckBox17 mirrors what firewallenabled returns now, not a stored setting.
        If firewallenabled() = True Then
            CheckBox17.Checked = True
        Else
            CheckBox17.Checked = False
        End If
        If My.Settings.bgstartup = True Then
            CheckBox21.Checked = True
        Else
            CheckBox21.Checked = False
        End If
        ' On each pass, DACL protection is either applied or removed so that it matches bgselfdef.
        If My.Settings.bgselfdef = True Then
            CheckBox19.Checked = True
            EnableDACLProtection()
        Else
            CheckBox19.Checked = False
            RemoveDACLProtection()
        End If
        If My.Settings.bgscript = True Then
            CheckBox27.Checked = True
        Else
            CheckBox27.Checked = False
        End If
        ' ransomproc switches event raising for the Documents watcher.
        If My.Settings.ransomproc = True Then
            CheckBox16.Checked = True
            FileSystemWatcher3.EnableRaisingEvents = True
        Else
            CheckBox16.Checked = False
            FileSystemWatcher3.EnableRaisingEvents = False
        End If
        If My.Settings.bgcloud = True Then
            CheckBox18.Checked = True
        Else
            CheckBox18.Checked = False
        End If
        If My.Settings.bgsound = True Then
            CheckBox23.Checked = True
        Else
            CheckBox23.Checked = False
        End If
        If My.Settings.fgheur = True Then
            CheckBox14.Checked = True
        Else
            CheckBox14.Checked = False
        End If
        ' The same level mapping as for scanhlevel; unknown values show high.
        If My.Settings.fghlevel = "Low" Then
            ComboBox8.SelectedItem = low
        ElseIf My.Settings.fghlevel = "Medium" Then
            ComboBox8.SelectedItem = medium
        Else
            ComboBox8.SelectedItem = high
        End If
        If My.Settings.fgexe = True Then
            CheckBox15.Checked = True
        Else
            CheckBox15.Checked = False
        End If
        ComboBox5.SelectedItem = My.Settings.fgsize
        If My.Settings.fgsizet = True Then
            CheckBox13.Checked = True
        Else
            CheckBox13.Checked = False
        End If
        ' fgaccess switches event raising for FileSystemWatcher1 on the system drive root.
        If My.Settings.fgaccess = True Then
            CheckBox25.Checked = True
            FileSystemWatcher1.EnableRaisingEvents = True
        Else
            CheckBox25.Checked = False
            FileSystemWatcher1.EnableRaisingEvents = False
        End If
        If My.Settings.fgsound = True Then
            CheckBox12.Checked = True
        Else
            CheckBox12.Checked = False
        End If
        ' Unrecognised action strings, including the reset default "Clean", select Clean.
        If My.Settings.fgaction = "Ask the User" Then
            ComboBox4.SelectedItem = Askuser
        ElseIf My.Settings.fgaction = "Remove" Then
            ComboBox4.SelectedItem = Remove
        ElseIf My.Settings.fgaction = "Quarantine" Then
            ComboBox4.SelectedItem = Quarantine1
        Else
            ComboBox4.SelectedItem = Clean
        End If
        ' This only turns a disabled shield's button and panel red. Nothing here sets the enabled
        ' look, and the reset path skips this block entirely.
        If type1 = "load" Then
            If My.Settings.fileguard = False Then
                Button19.Text = Disabled
                Button19.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
                Panel34.BackColor = Color.FromArgb(226, 63, 63)
            End If
            If My.Settings.behguard = False Then
                Button18.Text = Disabled
                Button18.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
                Panel35.BackColor = Color.FromArgb(226, 63, 63)
            End If
            If My.Settings.netguard = False Then
                Button12.Text = Disabled
                Button12.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
                Panel36.BackColor = Color.FromArgb(226, 63, 63)
            End If
            actioncentercheck()
        End If
        ' Setting loadset back to True lets the guarded handlers respond to user changes again.
        NotifyIcon1.Visible = True
        loadset = True
    End Sub
    ''' <summary>
    ''' Restores every setting to a default value and then reloads the controls with "reset". When a
    ''' password is set, the login dialog must set settallow first. The flag is then cleared so that
    ''' the next protected action asks again.
    ''' </summary>
    Private Sub Button21_Click(sender As Object, e As EventArgs) Handles Button21.Click
        If My.Settings.passwordset = True Then
            login.formw = "settings"
            login.ShowDialog()
            If settallow = False Then
                MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text)
                Exit Sub
            Else
                settallow = False
            End If
        End If
        My.Settings.startup = True
        ' addTask catches errors only around Shell, so this outer Try also covers a failure in
        ' verifyTask.
        Try
            addTask()
        Catch ex As Exception

        End Try
        ' These registry writes have no Try. A missing key or a refused write ends the click
        ' handler here, before the remaining defaults are assigned.
        My.Settings.rightclickscan = True
        Dim rkey As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
        rkey.CreateSubKey("telvevik_context").Close()
        rkey.Close()
        rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
        rkey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
        rkey.SetValue("MUIVerb", contextmenuitem)
        rkey.CreateSubKey("Command").Close()
        rkey.Close()
        rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
        rkey.SetValue("", """" & Application.StartupPath & "\shellfolder.exe"" ""%1""")
        rkey.Close()
        Dim rkey2 As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
        rkey2.CreateSubKey("telvevik_context").Close()
        rkey2.Close()
        rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
        rkey2.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
        rkey2.SetValue("MUIVerb", contextmenuitem)
        rkey2.CreateSubKey("Command").Close()
        rkey2.Close()
        rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
        rkey2.SetValue("", """" & Application.StartupPath & "\shellfile.exe"" ""%1""")
        rkey2.Close()
        ' The defaults go into My.Settings without a Save in this method. They reach disk on the
        ' next Save call made by any handler, such as an unguarded one fired by loadsettings.
        My.Settings.automode = False
        My.Settings.dashboard = True
        My.Settings.update = True
        My.Settings.updatelog = True
        My.Settings.passwordset = False
        My.Settings.password = ""
        My.Settings.protectupdate = True
        My.Settings.protectscan = True
        My.Settings.protectlicense = True
        My.Settings.protectshields = True
        My.Settings.protectlicense = True
        My.Settings.protecthistory = True
        My.Settings.protectsettings = True
        My.Settings.cleanauto = False
        My.Settings.scanpriort = True
        My.Settings.scanprior = "High Priority"
        My.Settings.scansizet = True
        My.Settings.scansize = "25MB"
        My.Settings.scanlog = True
        My.Settings.scanexe = False
        My.Settings.scanheur = True
        My.Settings.sche = False
        My.Settings.schetime = "Weekly"
        My.Settings.scanhlevel = "High"
        My.Settings.fgaction = "Clean"
        My.Settings.fgsound = False
        My.Settings.fgsizet = True
        My.Settings.fgsize = "10MB"
        My.Settings.fgexe = False
        My.Settings.fgheur = True
        My.Settings.fghlevel = "High"
        My.Settings.fgaccess = True
        My.Settings.bgstartup = True
        My.Settings.bgselfdef = True
        EnableDACLProtection()
        My.Settings.bgscript = True
        My.Settings.ransomproc = True
        My.Settings.bgcloud = True
        My.Settings.bgsound = False
        ' The firewall default follows the license: on for pro, off otherwise.
        If My.Settings.pro = True Then
            My.Settings.firewall = True
        Else
            My.Settings.firewall = False
        End If
        My.Settings.fwsound = False
        ' loadsettings("reset") sets these same watchers again from fgaccess and ransomproc. Both
        ' were just set True, so both watchers end up raising events whatever fileguard and
        ' behguard hold.
        If My.Settings.fileguard = True Then
            FileSystemWatcher1.EnableRaisingEvents = True
        Else
            FileSystemWatcher1.EnableRaisingEvents = False
        End If
        If My.Settings.behguard = True Then
            FileSystemWatcher3.EnableRaisingEvents = True
        Else
            FileSystemWatcher3.EnableRaisingEvents = False
        End If
        ' loadsettings then overrides two of these timers. Timer4 restarts because update is True,
        ' and Timer3 stops because sche is False.
        Timer6.Start()
        Timer4.Stop()
        Timer3.Start()
        ' "reset" skips the first-run block, the language load and the shield colouring.
        loadsettings("reset")
        MessageBox.Show(restored, Label1.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' Guarded by loadset, so the startup task is only touched when the user changes the box.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If loadset = True Then
            If CheckBox1.Checked = True Then
                addTask()
                My.Settings.startup = True
            Else
                deleteTask()
                My.Settings.startup = False
            End If
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' cdrive is joined with no separator, so it must end in a backslash. With "C:\" the file is
    ''' "C:\telvevik\startup.xml".
    ''' </summary>
    Private Sub addTask()
        ' verifyTask runs before the task is created. With /F, schtasks replaces any task of the
        ' same name, so calling this on every load does not fail. Shell does not wait, so schtasks
        ' errors are not seen here.
        verifyTask()
        Try
            Shell("SchTasks /Create /F /XML """ & cdrive & "telvevik\startup.xml"" /TN ""Telvevik startup""", AppWinStyle.Hide)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' /F skips the confirmation prompt. The Try only catches a failure to start schtasks, not a
    ''' failed delete such as a missing task.
    ''' </summary>
    Private Sub deleteTask()
        Try
            Shell("SchTasks /Delete /TN ""Telvevik startup"" /F", AppWinStyle.Hide)
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged
        If loadset = True Then
            If CheckBox2.Checked = False Then
                Timer6.Stop()
                My.Settings.rightclickscan = False
                ' Passing False to DeleteSubKeyTree means a missing key raises no error, so
                ' unchecking twice is harmless.
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\telvevik_context", False)
                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\telvevik_context", False)
            Else
                Timer6.Start()
                My.Settings.rightclickscan = True
                ' Writes the same keys as the first-run block in loadsettings, but without a Try.
                Dim rkey As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\", True)
                rkey.CreateSubKey("telvevik_context").Close()
                rkey.Close()
                rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context", True)
                rkey.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                rkey.SetValue("MUIVerb", contextmenuitem)
                rkey.CreateSubKey("Command").Close()
                rkey.Close()
                rkey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("Folder\Shell\telvevik_context\Command", True)
                rkey.SetValue("", """" & Application.StartupPath & "\shellfolder.exe"" ""%1""")
                rkey.Close()
                Dim rkey2 As RegistryKey = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\", True)
                rkey2.CreateSubKey("telvevik_context").Close()
                rkey2.Close()
                rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context", True)
                rkey2.SetValue("Icon", System.Reflection.Assembly.GetEntryAssembly().Location)
                rkey2.SetValue("MUIVerb", contextmenuitem)
                rkey2.CreateSubKey("Command").Close()
                rkey2.Close()
                rkey2 = Microsoft.Win32.Registry.ClassesRoot.OpenSubKey("*\Shell\telvevik_context\Command", True)
                rkey2.SetValue("", """" & Application.StartupPath & "\shellfile.exe"" ""%1""")
                rkey2.Close()
            End If
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' There is no loadset check, so this saves even when loadsettings assigns the box.
    ''' </summary>
    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged
        If CheckBox3.Checked = True Then
            My.Settings.automode = True
        Else
            My.Settings.automode = False
        End If
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Dashboard is pro-only. For a non-pro user, the forced uncheck re-enters this handler, which
    ''' reaches the same branch, so Buypro.Show runs twice and the settings are saved twice.
    ''' </summary>
    Private Sub CheckBox28_CheckedChanged_1(sender As Object, e As EventArgs) Handles CheckBox28.CheckedChanged
        If loadset = True Then
            If My.Settings.pro = True Then
                If CheckBox28.Checked = True Then
                    My.Settings.dashboard = True
                Else
                    My.Settings.dashboard = False
                End If
            Else
                CheckBox28.Checked = False
                Buypro.Show()
            End If
            My.Settings.Save()
        End If
    End Sub
    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged
        If loadset = True Then
            If CheckBox4.Checked = True Then
                My.Settings.update = True
                Me.Timer4.Start()
            Else
                My.Settings.update = False
                Me.Timer4.Stop()
            End If
            My.Settings.Save()
        End If
    End Sub
    ''' <summary>
    ''' Unguarded like CheckBox3, so it writes and saves on every change.
    ''' </summary>
    Private Sub CheckBox22_CheckedChanged_1(sender As Object, e As EventArgs) Handles CheckBox22.CheckedChanged
        If CheckBox22.Checked = True Then
            My.Settings.updatelog = True
        Else
            My.Settings.updatelog = False
        End If
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' For a pro user, checking the box opens the pass dialog. Unchecking it clears the password
    ''' and turns every protect flag back on.
    ''' </summary>
    Private Sub CheckBox24_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox24.CheckedChanged
        If loadset = True Then
            If My.Settings.pro = True Then
                If CheckBox24.Checked = True Then
                    pass.ShowDialog()
                Else
                    My.Settings.passwordset = False
                    My.Settings.password = ""
                    My.Settings.protectscan = True
                    My.Settings.protectupdate = True
                    My.Settings.protectshields = True
                    My.Settings.protectlicense = True
                    My.Settings.protecthistory = True
                    My.Settings.protectsettings = True
                End If
                My.Settings.Save()
            ElseIf CheckBox24.Checked = True Then
                ' Unchecking runs this handler again, which then finds the box unchecked and does
                ' nothing, so the purchase dialog shows once.
                CheckBox24.Checked = False
                Buypro.ShowDialog()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Unguarded. Every selection change saves the language and reloads the language strings with
    ''' "load".
    ''' </summary>
    Private Sub ComboBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox1.SelectedIndexChanged
        My.Settings.lang = CStr(ComboBox1.SelectedItem)
        My.Settings.Save()
        load_lng("load")
    End Sub
    Private Sub CheckBox8_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox8.CheckedChanged
        If CheckBox8.Checked = True Then
            My.Settings.scanheur = True
        Else
            My.Settings.scanheur = False
        End If
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' The displayed text is compared with the current localised strings. Anything that matches
    ''' neither low nor medium, such as empty text, is stored as "High".
    ''' </summary>
    Private Sub ComboBox7_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox7.SelectedIndexChanged
        If ComboBox7.Text = low Then
            My.Settings.scanhlevel = "Low"
            My.Settings.Save()
        ElseIf ComboBox7.Text = medium Then
            My.Settings.scanhlevel = "Medium"
            My.Settings.Save()
        Else
            My.Settings.scanhlevel = "High"
            My.Settings.Save()
        End If
    End Sub
    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged
        If CheckBox7.Checked = True Then
            My.Settings.scanexe = True
        Else
            My.Settings.scanexe = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        If CheckBox6.Checked = True Then
            My.Settings.scanlog = True
        Else
            My.Settings.scanlog = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub ComboBox2_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox2.SelectedIndexChanged
        My.Settings.scansize = ComboBox2.Text
        My.Settings.Save()
    End Sub
    ''' <summary>
    ''' Unguarded like the other scan checkboxes, so loading the page also saves this value.
    ''' </summary>
    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged
        If CheckBox5.Checked = True Then
            My.Settings.scansizet = True
        Else
            My.Settings.scansizet = False
        End If
        My.Settings.Save()
    End Sub
    Private Sub CheckBox9_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox9.CheckedChanged
        If CheckBox9.Checked = True Then
            My.Settings.scanpriort = True
        Else
            My.Settings.scanpriort = False
        End If
        My.Settings.Save()
    End Sub
End Class
