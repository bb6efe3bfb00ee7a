' Handles the actions on the scan results list, where each ListView1 row holds a path in its text
' and a type in its second column: "Registry.Key", "Registry.Value", or anything else for a file.
' The menu items open an entry in Regedit or Explorer, delete it outright, quarantine it with a
' backup, or add it to a local whitelist. Quarantine saves a backup under the quarantine folder
' and appends an "original|backup|type" line to quarantinedata.xdb. Delete and quarantine both
' close running processes whose main module is the file before touching it, and fall back to a
' move at the next restart when the file stays locked. Two small wrappers run scanner with True or
' False and discard its exceptions.
Imports Microsoft.Win32


Imports System
Imports System.Net.Mail
Imports System.Net.Mime
Imports System.Security.Cryptography.X509Certificates

Imports System.Media


Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.Compression

Imports System.Resources
Imports System.ComponentModel
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows each selected entry in the tool that displays it. Regedit starts at the key stored in
    ''' its LastKey value, so every running instance is closed first, LastKey is set, and a fresh
    ''' Regedit is started.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem4.Click
        If ListView1.SelectedItems.Count > 0 Then
            For Each item As ListViewItem In ListView1.SelectedItems
                If item.SubItems(1).Text = "Registry.Key" Then
                    For Each p As Process In Process.GetProcesses
                        If p.ProcessName = "regedit" Then p.Kill()
                    Next
                    ' CreateSubKey opens the key, or creates it when Regedit has never run.
                    Dim reg As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit")
                    reg.SetValue("LastKey", item.Text)
                    reg.Close()
                    Process.Start("regedit.exe")
                ElseIf item.SubItems(1).Text = "Registry.Value" Then
                    ' A value row's text is "key path|value name|data", so element 0 is the full
                    ' key path Regedit needs; "HKEY_USERS\S\Run|x|y" gives "HKEY_USERS\S\Run".
                    Dim vals As String() = item.Text.Split("|")
                    For Each p As Process In Process.GetProcesses
                        If p.ProcessName = "regedit" Then p.Kill()
                    Next
                    Dim reg As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Applets\Regedit")
                    reg.SetValue("LastKey", vals(0))
                    reg.Close()
                    Process.Start("regedit.exe")
                Else
                    ' Explorer's /select, switch opens the containing folder with the file
                    ' highlighted.
                    Process.Start("explorer.exe", "/select," & item.Text)
                End If
            Next
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Opens the submission web page with the system's default handler; the selected rows are not
    ''' used.
    ''' </summary>
    Private Sub AddToWhitelistToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddToWhitelistToolStripMenuItem.Click

        Process.Start("http://www.telvevik.example/submit")

    End Sub

    ''' <summary>
    ''' Deletes the selected entries with no backup; registry errors are shown per item, and the
    ''' loop goes on to the next item.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem3.Click

        If ListView1.SelectedItems.Count > 0 Then


            ' Main module paths of all running processes, collected once for the whole selection.
            ' Processes whose module can't be read throw and are skipped by the empty Catch.
            Dim proclist As List(Of String) = New List(Of String)

            For Each p In Process.GetProcesses
                Try
                    proclist.Add(p.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next

            For Each item As ListViewItem In ListView1.SelectedItems
                If item.SubItems(1).Text = "Registry.Value" Then
                    Try
                        ' Turning the backslash after the hive name into "|" lets one Split give
                        ' hive, subkey path, value name and data: "HKEY_USERS\S\Run|x|y" becomes
                        ' {"HKEY_USERS","S\Run","x","y"}. Key rows contain no other "|", so they
                        ' split into hive and subkey path only.
                        Dim vals As String() = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                        If vals(0) = "HKEY_LOCAL_MACHINE" Then
                            ' OpenSubKey returns Nothing for a missing key, so the resulting
                            ' NullReferenceException reaches the Catch and is shown. DeleteValue
                            ' with False ignores a value that is already gone.
                            My.Computer.Registry.LocalMachine.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_USERS" Then
                            My.Computer.Registry.Users.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CURRENT_USER" Then
                            My.Computer.Registry.CurrentUser.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CLASSES_ROOT" Then
                            My.Computer.Registry.ClassesRoot.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CURRENT_CONFIG" Then
                            My.Computer.Registry.CurrentConfig.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical)
                    End Try
                ElseIf item.SubItems(1).Text = "Registry.Key" Then
                    Try
                        Dim vals As String() = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")
                        If vals(0) = "HKEY_LOCAL_MACHINE" Then
                            ' DeleteSubKeyTree with False doesn't throw when the key no longer
                            ' exists.
                            My.Computer.Registry.LocalMachine.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_USERS" Then
                            My.Computer.Registry.Users.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CURRENT_USER" Then
                            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CLASSES_ROOT" Then
                            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CURRENT_CONFIG" Then
                            My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(vals(1), False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical)
                    End Try
                Else

                    Try
                        ' A file that is the main module of a running process is passed to killps
                        ' before deletion, since a running executable can't be deleted. The match
                        ' against proclist is an exact string comparison.
                        If proclist.Contains(item.Text) Then killps(item.Text)
                    Catch ex As Exception

                    End Try

                    Try
                        If System.IO.File.Exists(item.Text) Then System.IO.File.Delete(item.Text)
                    Catch ex As Exception
                        ' When Delete throws, MoveFileEx with no destination and the delay flag
                        ' schedules the file's deletion for the next restart, and rebootneed is
                        ' shown.
                        If System.IO.File.Exists(item.Text) Then
                            MoveFileEx(item.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                            rebootneed.Show()
                        End If
                    End Try
                End If
                ' The row leaves the list whether or not removing its entry succeeded.
                ListView1.Items.Remove(item)
            Next
            MsgBox(removed, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If

    End Sub
    ''' <summary>
    ''' Quarantines the selection. Each entry is backed up and recorded in quarantinedata.xdb before
    ''' it is deleted, so it can later be traced from the index.
    ''' </summary>
    Private Sub ToolStripMenuItem2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem2.Click
        If ListView1.SelectedItems.Count > 0 Then

            Dim proclist As List(Of String) = New List(Of String)

            For Each p In Process.GetProcesses
                Try
                    proclist.Add(p.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next

            ' A name-clash counter shared by all selected items. The first clash appends "_2", the
            ' next "_3", and so on. A suffixed name is not checked again.
            Dim time As Integer = 1
            For Each item As ListViewItem In ListView1.SelectedItems
                If item.SubItems(1).Text = "Registry.Value" Then

                    Try
                        Dim vals As String() = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")

                        ' Backup names come from day, month, year and a 12-hour h-mm-ss time.
                        ' Items handled within the same second therefore produce the same name and
                        ' take the counter suffix.
                        Dim backup As String = Application.StartupPath & "\quarantine\registry_backup" & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")

                        If System.IO.File.Exists(backup & ".reg") Then
                            time += 1
                            backup = backup & "_" & time.ToString
                        End If

                        ' Creates an empty index on first use; the StreamWriter below then appends
                        ' one line per item.
                        If Not IO.File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then IO.File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()

                        ' Index line: full value path rebuilt from the split parts, the backup
                        ' .reg file, and the type tag.
                        Dim datab As String = vals(0) & "\" & vals(1) & "\" & vals(2) & "|" & backup & ".reg|Registry.Value"
                        Dim sw2 As New System.IO.StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                        sw2.WriteLine(datab)
                        sw2.Close()

                        ' Only this one value is backed up, its data from the item text written
                        ' as a .reg string: quoted, with "\" and """" escaped by a backslash.
                        Dim backdata As String = "Windows Registry Editor Version 5.00" & vbNewLine & vbNewLine & "[" & vals(0) & "\" & vals(1) & "]" & vbNewLine & """" & vals(2) & """=""" & vals(3).Replace("\", "\\").Replace("""", "\""") & """"
                        Dim sw As New System.IO.StreamWriter(backup & ".reg", True)
                        sw.WriteLine(backdata)
                        sw.Close()

                        ' The value is deleted only after the index line and the .reg file are
                        ' written. If either write throws, the Catch skips the deletion.
                        If vals(0) = "HKEY_LOCAL_MACHINE" Then
                            My.Computer.Registry.LocalMachine.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_USERS" Then
                            My.Computer.Registry.Users.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CURRENT_USER" Then
                            My.Computer.Registry.CurrentUser.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CLASSES_ROOT" Then
                            My.Computer.Registry.ClassesRoot.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        ElseIf vals(0) = "HKEY_CURRENT_CONFIG" Then
                            My.Computer.Registry.CurrentConfig.OpenSubKey(vals(1), True).DeleteValue(vals(2), False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical)
                    End Try
                ElseIf item.SubItems(1).Text = "Registry.Key" Then

                    Try
                        Dim backup As String = Application.StartupPath & "\quarantine\registry_backup" & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")

                        If System.IO.File.Exists(backup & ".reg") Then
                            time += 1
                            backup = backup & "_" & time.ToString
                        End If
                        If Not System.IO.File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then System.IO.File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()
                        ' Key rows store the item text unchanged as the first field of the index
                        ' line.
                        Dim datab As String = item.Text & "|" & backup & ".reg|Registry.Key"
                        Dim sw2 As New System.IO.StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                        sw2.WriteLine(datab)
                        sw2.Close()

                        ' reg.exe writes the whole key tree to the backup file. Waiting for it to exit
                        ' makes sure the export is complete before the tree is deleted; a failed
                        ' export leaves the tree in place and is shown by the Catch.
                        Dim pro As ProcessStartInfo = New ProcessStartInfo("reg.exe", "export """ & item.Text & """ """ & backup & ".reg""")
                        pro.WindowStyle = ProcessWindowStyle.Hidden
                        Dim p As Process = Process.Start(pro)
                        p.WaitForExit()
                        If p.ExitCode <> 0 Then Throw New System.IO.IOException("reg.exe export """ & item.Text & """: " & p.ExitCode)

                        ' The key path is split only after a successful export, which is why this
                        ' split follows the reg.exe call.
                        Dim vals As String() = item.Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|").Split("|")

                        If vals(0) = "HKEY_LOCAL_MACHINE" Then
                            My.Computer.Registry.LocalMachine.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_USERS" Then
                            My.Computer.Registry.Users.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CURRENT_USER" Then
                            My.Computer.Registry.CurrentUser.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CLASSES_ROOT" Then
                            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(vals(1), False)
                        ElseIf vals(0) = "HKEY_CURRENT_CONFIG" Then
                            My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(vals(1), False)
                        End If
                    Catch ex As Exception
                        MsgBox(ex.Message, vbCritical)
                    End Try
                Else

                    Try
                        ' Same process check as in plain deletion: a running main module is closed
                        ' through killps before the copy and delete.
                        If proclist.Contains(item.Text) Then killps(item.Text)
                    Catch ex As Exception

                    End Try
                    ' File backups are named from the file name plus the day, month, year and
                    ' h-mm-ss, with the ".infected" extension; a name already taken gets a suffix
                    ' from the shared counter, as the registry backups do.
                    Dim backup As String = Application.StartupPath & "\quarantine\" & getfilenameonly(item.Text) & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                    If System.IO.File.Exists(backup & ".infected") Then
                        time += 1
                        backup = backup & "_" & time.ToString
                    End If
                    ' The extension is added only after the clash check, which tests the name with
                    ' ".infected" already attached.
                    backup = backup & ".infected"
                    Try



                        ' The index must exist here because the Catch below reads it with a
                        ' StreamReader, which fails on a missing file.
                        If Not System.IO.File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then System.IO.File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()

                        If System.IO.File.Exists(item.Text) Then
                            ' The steps run as copy, record, then delete, so the original is
                            ' removed only once its copy exists and is indexed. File.Copy doesn't
                            ' overwrite, so an existing backup name throws into the Catch.
                            System.IO.File.Copy(item.Text, backup)
                            Dim datab As String = item.Text & "|" & backup & "|" & item.SubItems(1).Text
                            Dim sw2 As New System.IO.StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                            sw2.WriteLine(datab)
                            sw2.Close()
                            System.IO.File.Delete(item.Text)


                        End If
                    Catch ex As Exception

                        If System.IO.File.Exists(item.Text) Then
                            ' The file is locked, so flag &H4 moves it to the backup path at the
                            ' next restart instead, and &H1 replaces the copy that may already
                            ' stand there.
                            MoveFileEx(item.Text, backup, &H4 Or &H1)

                            ' The whole index is read so the same line isn't written twice. For
                            ' example, if Copy and the index write succeeded but Delete threw, the
                            ' entry is already recorded.
                            Dim dataexists As String
                            Dim reader As New System.IO.StreamReader(Application.StartupPath & "\quarantinedata.xdb")
                            dataexists = reader.ReadToEnd
                            reader.Close()

                            Dim datab As String = item.Text & "|" & backup & "|" & item.SubItems(1).Text
                            If Not dataexists.Contains(datab) Then
                                Dim sw2 As New System.IO.StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                                sw2.WriteLine(datab)
                                sw2.Close()
                            End If

                            ' rebootneed is shown because the move completes only after a restart.
                            rebootneed.Show()
                        End If
                    End Try
                End If
                ' As in deletion, the row is removed whatever the outcome for its entry.
                ListView1.Items.Remove(item)
            Next
            MsgBox(Threatsquarantined, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Adds each selected row to the in-memory localwhitelist and appends it to localwhitelist.xdb,
    ''' then drops the row from the results. The writer is opened once for the whole selection and
    ''' closed after the loop.
    ''' </summary>
    Private Sub AddToWhitelistToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AddToWhitelistToolStripMenuItem1.Click
        If ListView1.SelectedItems.Count > 0 Then
            Dim wl As System.IO.StreamWriter
            wl = New System.IO.StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
            For Each item As ListViewItem In ListView1.SelectedItems
                If item.SubItems(1).Text = "Registry.Value" Then
                    ' For a value, memory gets "key path\value name" ("HKEY_USERS\S\Run|x|y" gives
                    ' "HKEY_USERS\S\Run\x"), while the file line keeps the whole row text.
                    localwhitelist.Add(item.Text.Split("|")(0) & "\" & item.Text.Split("|")(1))
                    wl.WriteLine(item.Text)
                    ListView1.Items.Remove(item)
                ElseIf item.SubItems(1).Text = "Registry.Key" Then
                    localwhitelist.Add(item.Text)
                    wl.WriteLine(item.Text)
                    ListView1.Items.Remove(item)
                Else
                    localwhitelist.Add(item.Text)
                    wl.WriteLine(item.Text)
                    ListView1.Items.Remove(item)
                End If
            Next
            wl.Close()
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub
    Private Sub label9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.Click
        ' Clicking the label returns to the scanner panel by raising scannertab above the others.
        scannertab.BringToFront()
    End Sub


    Private Sub Label9_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseEnter
        ' sender is used late-bound here. The label turns green on hover, and the MouseLeave
        ' handler restores WhiteSmoke.
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub

    Private Sub Label9_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label9.MouseLeave
        sender.ForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Runs scanner(True) and discards any exception it throws, so nothing propagates to the
    ''' caller.
    ''' </summary>
    Private Sub scannerth1()
        Try
            scanner(True)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same as scannerth1 but passes False to scanner; exceptions are likewise discarded.
    ''' </summary>
    Private Sub scannerth2()
        Try
            scanner(False)
        Catch ex As Exception

        End Try
    End Sub


End Class
