' Handles the actions on the scan results list: quarantine, permanent removal and whitelisting of
' checked entries, clearing the list, and copying selected entries. Each entry's text is a file
' path or a registry location. Its second column (Registry.Value, Registry.Key or any other type,
' which is treated as a file) picks the branch that handles it. Quarantine and removal first
' collect the main-module paths of running processes, so that a listed file that is running can be
' handed to killps before it is touched. Quarantine keeps a backup in the quarantine folder and
' appends a line original|backup|type to quarantinedata.xdb. Removal takes the same steps with no
' backup or record, and a file that cannot be handled now is deferred to the next reboot through
' MoveFileEx.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Quarantines every checked entry, then removes all checked entries from the list and shows
    ''' one summary message. Errors in the registry branches are shown per item, and failed file
    ''' steps fall back to a reboot-time move.
    ''' </summary>
    Private Sub Button13_Click(sender As Object, e As EventArgs) Handles Button13.Click
        If ListView1.CheckedItems.Count > 0 Then
            Dim proclist As New List(Of String)

            ' proclist holds full executable paths. MainModule throws for processes whose modules
            ' cannot be read, such as the idle and system processes, so those processes are
            ' skipped.
            Dim processes As Process() = Process.GetProcesses
            For Each p As Process In processes
                Try
                    proclist.Add(p.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next
            ' backupcount is shared by all items of one click and only grows. A name clash appends
            ' its new value, so the first clash in a run gives the suffix "_2" and the next gives
            ' "_3", even when the two clashes concern different items.
            Dim backupcount As Integer = 1
            For itemindex As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(itemindex).Checked = True Then
                    If ListView1.Items.Item(itemindex).SubItems(1).Text = "Registry.Value" Then
                        Try
                            ' The text is expected in the form hive\subkey|value name|data. For
                            ' "HKEY_CURRENT_USER\Software\Run|Name|C:\a.exe", the backslash after
                            ' the hive becomes "|", and Split gives {"HKEY_CURRENT_USER",
                            ' "Software\Run", "Name", "C:\a.exe"}.
                            Dim regpath As String = ListView1.Items.Item(itemindex).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|")
                            Dim regparts() As String = regpath.Split("|")
                            ' The backup name is registry_backup followed by
                            ' day-month-year-h-mm-ss. "h" is the 12-hour hour with no AM/PM
                            ' marker, and the resolution is one second, so two backups in one run
                            ' can ask for the same name and fall to the counter below.
                            Dim filepath As String = Application.StartupPath & "\quarantine\registry_backup" & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                            If File.Exists(filepath & ".reg") Then
                                backupcount += 1
                                filepath += "_" & backupcount.ToString
                            End If
                            ' The FileStream from File.Create is disposed at once, so its open
                            ' handle does not block the StreamWriter that appends next.
                            If Not File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then
                                File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()
                            End If
                            ' For the example above, the record line is
                            ' "HKEY_CURRENT_USER\Software\Run\Name|<backup>.reg|Registry.Value":
                            ' the value's full path, the backup file and the type, separated by
                            ' "|".
                            Dim remover As String = regparts(0) & "\" & regparts(1) & "\" & regparts(2) & "|" & filepath & ".reg|Registry.Value"
                            Dim saver As New StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                            saver.WriteLine(remover)
                            saver.Close()
                            ' The data part is written as a .reg string: quoted, with "\" and """"
                            ' escaped by a backslash, for the backup to import.
                            Dim regtext As String = "Windows Registry Editor Version 5.00" & vbNewLine & vbNewLine & "[" & regparts(0) & "\" & regparts(1) & "]" & vbNewLine & """" & regparts(2) & """=""" & regparts(3).Replace("\", "\\").Replace("""", "\""") & """"
                            Dim str1 As New StreamWriter(filepath & ".reg", True)
                            str1.WriteLine(regtext)
                            str1.Close()
                            ' Hive names must match exactly, as full uppercase names. Any other
                            ' prefix matches no branch, and no value is deleted.
                            If regparts(0) = "HKEY_LOCAL_MACHINE" Then
                                ' OpenSubKey with True opens the key for writing. It returns
                                ' Nothing for a missing subkey, and the resulting exception lands
                                ' in the Catch below. DeleteValue with False does not throw when
                                ' the value is already gone.
                                My.Computer.Registry.LocalMachine.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_USERS" Then
                                My.Computer.Registry.Users.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_USER" Then
                                My.Computer.Registry.CurrentUser.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CLASSES_ROOT" Then
                                My.Computer.Registry.ClassesRoot.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_CONFIG" Then
                                My.Computer.Registry.CurrentConfig.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbCritical)
                        End Try
                    ElseIf ListView1.Items.Item(itemindex).SubItems(1).Text = "Registry.Key" Then
                        Try
                            ' Uses the same naming and shared counter as the value backups, since
                            ' both kinds of backup are registry_backup files in one folder.
                            Dim filepath As String = Application.StartupPath & "\quarantine\registry_backup" & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                            If File.Exists(filepath & ".reg") Then
                                backupcount += 1
                                filepath += "_" & backupcount.ToString
                            End If
                            If Not File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then
                                File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()
                            End If
                            ' A key's record line keeps the listed key path as it is, for example
                            ' "HKEY_CURRENT_USER\Software\X|<backup>.reg|Registry.Key".
                            Dim remover As String = ListView1.Items.Item(itemindex).Text & "|" & filepath & ".reg|Registry.Key"
                            Dim saver As New StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                            saver.WriteLine(remover)
                            saver.Close()
                            Dim info As String = "reg.exe"
                            ' reg.exe export writes the key with all its subkeys and values to the
                            ' .reg file. Both arguments are quoted, so a path with spaces still
                            ' passes as one argument.
                            Dim arg As New ProcessStartInfo(info, "export """ & ListView1.Items.Item(itemindex).Text & """ """ & filepath & ".reg""")
                            arg.WindowStyle = ProcessWindowStyle.Hidden
                            Dim proc As Process = Process.Start(arg)
                            ' Waiting for reg.exe ensures the export has finished before
                            ' DeleteSubKeyTree removes the key it reads; a failed export leaves the
                            ' key in place, with no backup, and is shown by the Catch.
                            proc.WaitForExit()
                            If proc.ExitCode <> 0 Then Throw New IOException("reg.exe export """ & ListView1.Items.Item(itemindex).Text & """: " & proc.ExitCode)
                            Dim regpath As String = ListView1.Items.Item(itemindex).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|")
                            Dim regparts() As String = regpath.Split("|")
                            If regparts(0) = "HKEY_LOCAL_MACHINE" Then
                                ' DeleteSubKeyTree removes the key and all its subkeys. The path
                                ' after the hive is taken relative to that hive's root key, and
                                ' False means a key that no longer exists is not an error.
                                My.Computer.Registry.LocalMachine.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_USERS" Then
                                My.Computer.Registry.Users.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_USER" Then
                                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CLASSES_ROOT" Then
                                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_CONFIG" Then
                                My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(regparts(1), False)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbCritical)
                        End Try
                    Else
                        Try
                            ' proclist.Contains compares whole strings exactly and is
                            ' case-sensitive. A running file is handed to killps only when its
                            ' listed path matches the process's module path character for
                            ' character, and failures there are ignored so the quarantine goes on.
                            If proclist.Contains(ListView1.Items.Item(itemindex).Text) Then
                                killps(ListView1.Items.Item(itemindex).Text)
                            End If
                        Catch ex As Exception
                        End Try
                        ' Quarantine copies are named original file name + timestamp + ".infected"
                        ' inside the quarantine folder under the startup path. A file of the same
                        ' name quarantined in the same second gets a suffix from the shared counter,
                        ' as the registry backups do.
                        Dim filepath As String = Application.StartupPath & "\quarantine\" & getfilenameonly(ListView1.Items.Item(itemindex).Text) & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss")
                        If File.Exists(filepath & ".infected") Then
                            backupcount += 1
                            filepath += "_" & backupcount.ToString
                        End If
                        filepath += ".infected"
                        Try
                            If Not File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then
                                File.Create(Application.StartupPath & "\quarantinedata.xdb").Dispose()
                            End If
                            ' A listed path that no longer exists is skipped with no copy, no
                            ' record and no message, yet the item is still removed from the list
                            ' at the end.
                            If File.Exists(ListView1.Items.Item(itemindex).Text) Then
                                ' File.Copy without overwrite throws when filepath already exists.
                                ' The order is copy, then record, then delete the original. If
                                ' File.Delete fails, the copy and the record remain, and the Catch
                                ' schedules the move.
                                File.Copy(ListView1.Items.Item(itemindex).Text, filepath)
                                Dim entry As String = ListView1.Items.Item(itemindex).Text & "|" & filepath & "|" & ListView1.Items.Item(itemindex).SubItems(1).Text
                                Dim saver As New StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                                saver.WriteLine(entry)
                                saver.Close()
                                File.Delete(ListView1.Items.Item(itemindex).Text)
                            End If
                        Catch ex As Exception
                            ' This branch is also reached when File.Copy fails. The file is then
                            ' moved into quarantine at reboot instead of copied now. Flag 5 is
                            ' delay until reboot (4) with replace existing (1), since the copy may
                            ' already stand at filepath.
                            If File.Exists(ListView1.Items.Item(itemindex).Text) Then
                                MoveFileEx(ListView1.Items.Item(itemindex).Text, filepath, 5)
                                ' The Try may already have appended this exact line before
                                ' File.Delete failed. The whole file is therefore read first, and
                                ' the line is added only when a substring search does not find it.
                                Dim reader As New StreamReader(Application.StartupPath & "\quarantinedata.xdb")
                                Dim per As String = reader.ReadToEnd
                                reader.Close()
                                Dim entry As String = ListView1.Items.Item(itemindex).Text & "|" & filepath & "|" & ListView1.Items.Item(itemindex).SubItems(1).Text
                                If Not per.Contains(entry) Then
                                    Dim saverE As New StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                                    saverE.WriteLine(entry)
                                    saverE.Close()
                                End If
                                rebootneed.Show()
                            End If
                        End Try
                    End If
                End If
            Next
            ' Every checked item is removed, including those whose step failed and showed an
            ' error.
            For Each Items As ListViewItem In ListView1.CheckedItems
                ListView1.Items.Remove(Items)
            Next
            proclist.Clear()
            MsgBox(Threatsquarantined, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Removes checked entries permanently. Registry entries go through the same branches as
    ''' quarantine, but with no backup, no record in quarantinedata.xdb and no timestamped names.
    ''' </summary>
    Private Sub Button16_Click(sender As Object, e As EventArgs) Handles Button16.Click
        If ListView1.CheckedItems.Count > 0 Then
            Dim proclist As New List(Of String)

            Dim processes As Process() = Process.GetProcesses
            For Each p As Process In processes
                Try
                    proclist.Add(p.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next
            For itemindex As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(itemindex).Checked = True Then
                    If ListView1.Items.Item(itemindex).SubItems(1).Text = "Registry.Value" Then
                        Try
                            Dim regpath As String = ListView1.Items.Item(itemindex).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|")
                            Dim regparts() As String = regpath.Split("|")
                            If regparts(0) = "HKEY_LOCAL_MACHINE" Then
                                ' The same OpenSubKey and DeleteValue rules as in quarantine
                                ' apply: a missing subkey raises an error shown by the Catch, and
                                ' a missing value is not an error.
                                My.Computer.Registry.LocalMachine.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_USERS" Then
                                My.Computer.Registry.Users.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_USER" Then
                                My.Computer.Registry.CurrentUser.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CLASSES_ROOT" Then
                                My.Computer.Registry.ClassesRoot.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_CONFIG" Then
                                My.Computer.Registry.CurrentConfig.OpenSubKey(regparts(1), True).DeleteValue(regparts(2), False)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbCritical)
                        End Try
                    ElseIf ListView1.Items.Item(itemindex).SubItems(1).Text = "Registry.Key" Then
                        Try
                            Dim regpath As String = ListView1.Items.Item(itemindex).Text.Replace("HKEY_LOCAL_MACHINE\", "HKEY_LOCAL_MACHINE|").Replace("HKEY_CURRENT_USER\", "HKEY_CURRENT_USER|").Replace("HKEY_CLASSES_ROOT\", "HKEY_CLASSES_ROOT|").Replace("HKEY_USERS\", "HKEY_USERS|").Replace("HKEY_CURRENT_CONFIG\", "HKEY_CURRENT_CONFIG|")
                            Dim regparts() As String = regpath.Split("|")
                            If regparts(0) = "HKEY_LOCAL_MACHINE" Then
                                ' The key tree is deleted with no export first, so nothing is left
                                ' to restore it from.
                                My.Computer.Registry.LocalMachine.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_USERS" Then
                                My.Computer.Registry.Users.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_USER" Then
                                My.Computer.Registry.CurrentUser.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CLASSES_ROOT" Then
                                My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(regparts(1), False)
                            ElseIf regparts(0) = "HKEY_CURRENT_CONFIG" Then
                                My.Computer.Registry.CurrentConfig.DeleteSubKeyTree(regparts(1), False)
                            End If
                        Catch ex As Exception
                            MsgBox(ex.Message, vbCritical)
                        End Try
                    Else
                        Try
                            If proclist.Contains(ListView1.Items.Item(itemindex).Text) Then
                                killps(ListView1.Items.Item(itemindex).Text)
                            End If
                        Catch ex As Exception
                        End Try
                        Try
                            ' The file is deleted directly. A delete that throws, for example on a
                            ' locked file, goes to the Catch.
                            If File.Exists(ListView1.Items.Item(itemindex).Text) Then
                                File.Delete(ListView1.Items.Item(itemindex).Text)
                            End If
                        Catch ex As Exception
                            If File.Exists(ListView1.Items.Item(itemindex).Text) Then
                                ' MoveFileEx with a null destination and the delay-until-reboot
                                ' flag asks Windows to delete the file at the next restart.
                                MoveFileEx(ListView1.Items.Item(itemindex).Text, vbNullString, MOVEFILE_DELAY_UNTIL_REBOOT)
                                rebootneed.Show()
                            End If
                        End Try
                    End If
                End If
            Next
            For Each Items As ListViewItem In ListView1.CheckedItems
                ListView1.Items.Remove(Items)
            Next
            proclist.Clear()
            MsgBox(removed, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Each checked item is appended to localwhitelist.xdb and added to the in-memory
    ''' localwhitelist. An item that fails is unchecked, so the removal below keeps it in the list.
    ''' </summary>
    Private Sub Button24_Click(sender As Object, e As EventArgs) Handles Button24.Click
        If ListView1.CheckedItems.Count > 0 Then
            For itemindex As Integer = 0 To ListView1.Items.Count - 1
                If ListView1.Items.Item(itemindex).Checked = True Then
                    Try
                        ' Each checked item gets its own append to localwhitelist.xdb; Using closes
                        ' the writer also when a step fails.
                        Using saver As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                            If ListView1.Items.Item(itemindex).SubItems(1).Text = "Registry.Value" Then
                                ' For a value, the in-memory entry drops the data.
                                ' "HKEY_CURRENT_USER\Software\Run|Name|Data" becomes
                                ' "HKEY_CURRENT_USER\Software\Run\Name", while the file line keeps
                                ' the full text with its "|" separators.
                                localwhitelist.Add(ListView1.Items.Item(itemindex).Text.Split("|")(0) & "\" & ListView1.Items.Item(itemindex).Text.Split("|")(1))
                                saver.WriteLine(ListView1.Items.Item(itemindex).Text)
                                saver.Close()
                            Else
                                localwhitelist.Add(ListView1.Items.Item(itemindex).Text)
                                saver.WriteLine(ListView1.Items.Item(itemindex).Text)
                                saver.Close()
                            End If
                        End Using
                    Catch ex As Exception
                        ' Not saved: the error is shown and the item stays listed.
                        MsgBox(ex.Message, vbCritical)
                        ListView1.Items.Item(itemindex).Checked = False
                    End Try
                End If
            Next
            ' Only what was saved is still checked, and only that is reported as whitelisted.
            Dim saved As Integer = ListView1.CheckedItems.Count
            For Each Items As ListViewItem In ListView1.CheckedItems
                ListView1.Items.Remove(Items)
            Next
            ' The message appears only when at least one item was saved. The count was taken
            ' before the removal loop, because removing the items empties CheckedItems.
            If saved > 0 Then MsgBox(whitelisted, vbInformation)
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

    ''' <summary>
    ''' Clears the whole list, checked or not, without touching any file, registry entry or record.
    ''' </summary>
    Private Sub Button17_Click(sender As Object, e As EventArgs) Handles Button17.Click
        ListView1.Items.Clear()
    End Sub

    ''' <summary>
    ''' Copies the text column of the selection, a file path or a registry location, to the
    ''' clipboard. With nothing selected, the user is prompted instead.
    ''' </summary>
    Private Sub CopyClipToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CopyClipToolStripMenuItem.Click
        If ListView1.SelectedItems.Count > 0 Then
            For Each selectedItem As ListViewItem In ListView1.SelectedItems
                Clipboard.SetText(selectedItem.Text)
            Next
        Else
            MsgBox(selectfile, vbInformation)
        End If
    End Sub

End Class
