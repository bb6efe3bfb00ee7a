' Backs the form's quarantine, whitelist and log pages, and switches between its settings pages.
' Quarantine records are lines in quarantinedata.xdb, written as original|quarantined|threat name.
' Button25_Click loads them into ListView2. Restoring or removing checked rows rewrites the whole
' file from the rows that remain, so ListView2 must be loaded first. Whitelist entries go to three
' places together: the localwhitelist collection, ListView4 and localwhitelist.xdb. Labels act as
' tabs: a click recolours the labels and their marker panels and brings one page to the front.
Imports System.IO
Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Restores each checked quarantine row. A .reg copy is imported with reg.exe. Any other copy
    ''' is written back over its original path, after stopping a running process with that path and
    ''' deleting the original. A row whose restore fails is skipped with Continue For and stays
    ''' listed. The other rows are removed and, after a Yes answer, whitelisted. The file is then
    ''' rewritten from the rows left in ListView2.
    ''' </summary>
    Private Sub Button20_Click(sender As Object, e As EventArgs) Handles Button20.Click
        If ListView2.CheckedItems.Count > 0 Then
            Dim processes As New List(Of String)
            ' Collects the paths of running executables, compared later with each original path.
            ' The empty Catch leaves out any process whose MainModule cannot be read.
            For Each p As Process In System.Diagnostics.Process.GetProcesses
                Try
                    processes.Add(p.MainModule.FileName)
                Catch ex As Exception

                End Try
            Next

            ' Asked once for the whole batch. A Yes adds every restored original path to the local
            ' whitelist.
            Dim confirmation As DialogResult = MessageBox.Show(confirmation_message, confirmation_title, MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            Dim quarpath As String = Application.StartupPath & "\quarantinedata.xdb"
            Dim quarantines As New StreamReader(quarpath, Encoding.Default)
            Dim data As String = quarantines.ReadToEnd

            For Each i As ListViewItem In ListView2.CheckedItems

                Try
                    ' The first Replace removes the three-field record and the second removes a
                    ' two-field record of the same file, since Button25_Click accepts both shapes.
                    data = data.Replace(i.SubItems.Item(2).Text & "|" & i.SubItems.Item(3).Text & "|" & i.Text, "").Replace(i.SubItems.Item(2).Text & "|" & i.SubItems.Item(3).Text, "")
                    ' The reader has to be closed before the StreamWriter at the end reopens
                    ' quarantinedata.xdb. On later rows, Close does nothing more.
                    quarantines.Close()

                    ' SubItems 2 and 3 hold the original and quarantined paths. If the quarantined
                    ' copy is already gone there is nothing to bring back, so the row is just
                    ' dropped.
                    If System.IO.File.Exists(i.SubItems.Item(3).Text) Then


                        ' A quarantined copy ending in .reg is restored by importing it rather
                        ' than copying it. WaitForExit must finish before ExitCode can be read.
                        If Path.GetExtension(i.SubItems.Item(3).Text) = ".reg" Then
                            Dim regimport As New ProcessStartInfo _
                            ("reg.exe", "import " & Chr(34) & i.SubItems.Item(3).Text _
                             & Chr(34))
                            regimport.WindowStyle = ProcessWindowStyle.Hidden
                            Dim pp As Process = Process.Start(regimport)
                            pp.WaitForExit()
                            ' A failed import keeps the item listed, with its .reg copy and record.
                            If pp.ExitCode <> 0 Then Continue For
                        Else
                            ' An existing original is stopped if it is running and then deleted,
                            ' so the copy can take its place. If the delete fails, the row stays
                            ' listed and the quarantined copy is kept.
                            If System.IO.File.Exists(i.SubItems.Item(2).Text) Then
                                If processes.Contains(i.SubItems.Item(2).Text) = True Then
                                    Try
                                        ' Called only when the path matches a running process's
                                        ' main module. Its errors are ignored; the delete below
                                        ' decides the outcome.
                                        killps(i.SubItems.Item(2).Text)
                                    Catch ey As Exception
                                    End Try
                                End If

                                Try
                                    System.IO.File.Delete(i.SubItems.Item(2).Text)
                                Catch ey As Exception
                                    Continue For
                                End Try
                            End If

                            Try
                                ' Overwrites the original. A failed copy keeps both the row and
                                ' the quarantined copy.
                                System.IO.File.Copy(i.SubItems.Item(3).Text, i.SubItems.Item(2).Text, True)
                            Catch ey As Exception
                                Continue For
                            End Try
                        End If

                        ' Reached only after a successful import or copy, so the quarantined copy
                        ' is deleted only once the original is back.
                        System.IO.File.Delete(i.SubItems.Item(3).Text)
                    End If

                    ' Removing the row is what keeps its record out of the rewrite at the end.
                    ' Rows that hit Continue For stay and are written back.
                    ListView2.Items.Remove(i)

                    If confirmation = Windows.Forms.DialogResult.Yes Then
                        ' The whitelist entry is the original path, added in the same three places
                        ' that Button26_Click and OpenFileDialog1_FileOk fill.
                        localwhitelist.Add(i.SubItems.Item(2).Text)
                        ListView4.Items.Add(i.SubItems.Item(2).Text)
                        Dim localwhlist As New IO.StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                        localwhlist.WriteLine(i.SubItems.Item(2).Text)
                        localwhlist.Close()
                    End If

                Catch ex As Exception

                End Try
            Next


            ' A StreamWriter without append truncates, so the file ends up holding exactly the
            ' rows left in ListView2, with the threat name last. Example: a row named Sample for
            ' C:\a.exe quarantined to D:\q\1 is written as C:\a.exe|D:\q\1|Sample.
            Dim quarwriter As New StreamWriter(quarpath)
            For itemindex As Integer = 0 To ListView2.Items.Count - 1
                quarwriter.WriteLine(ListView2.Items(itemindex).SubItems(2).Text & "|" & ListView2.Items(itemindex).SubItems(3).Text & "|" & ListView2.Items(itemindex).Text)
            Next
            quarwriter.Close()

            processes.Clear()
            MsgBox(restored, MsgBoxStyle.Information)
        Else
            MsgBox(filenotselected, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Discards checked rows: deletes each quarantined copy and drops the row without restoring
    ''' anything. The rewrite below also runs when nothing was checked; it then saves the current
    ''' list unchanged.
    ''' </summary>
    Private Sub Button22_Click(sender As Object, e As EventArgs) Handles Button22.Click

        If ListView2.CheckedItems.Count > 0 Then

            For Each i As ListViewItem In ListView2.CheckedItems
                If System.IO.File.Exists(i.SubItems.Item(3).Text) Then
                    System.IO.File.Delete(i.SubItems.Item(3).Text)
                End If
                ListView2.Items.Remove(i)
            Next
            MsgBox(removed, MsgBoxStyle.Information)
        Else
            MsgBox(filenotselected, MsgBoxStyle.Information)
        End If

        Dim quarpath As String = Application.StartupPath & "\quarantinedata.xdb"
        Dim quarwriter As New StreamWriter(quarpath)
        For itemindex As Integer = 0 To ListView2.Items.Count - 1
            quarwriter.WriteLine(ListView2.Items(itemindex).SubItems(2).Text & "|" & ListView2.Items(itemindex).SubItems(3).Text & "|" & ListView2.Items(itemindex).Text)
        Next
        quarwriter.Close()
    End Sub

    ''' <summary>
    ''' Reloads ListView2 from quarantinedata.xdb. A line is listed only if its quarantined copy
    ''' still exists, and a two-field line gets the name Unknown. Example: "C:\a.exe|D:\q\1", with
    ''' D:\q\1 present, gives the row Unknown, getfilenameonly of C:\a.exe, C:\a.exe, D:\q\1.
    ''' </summary>
    Private Sub Button25_Click(sender As Object, e As EventArgs) Handles Button25.Click
        ListView2.Items.Clear()
        Try
            ' Using closes the file again, also when a bad line ends the load, so that a later
            ' rewrite of it (restore or remove) is not refused.
            Using lines As New StreamReader(Application.StartupPath & "\quarantinedata.xdb")
                While lines.Peek <> -1
                    Dim line As String = lines.ReadLine
                    If Not line = "" Then
                        Dim sline As String() = line.Split("|"c)
                        ' Field 1 is the quarantined path. A non-empty line with no "|" throws
                        ' here, and the outer Catch then ends the whole load.
                        If File.Exists(sline(1)) Then
                            ' exists is a form-level flag, reset to 0 after each listed row. A
                            ' line whose copy is missing leaves it at 0 and is skipped.
                            exists = 1
                        End If
                        Dim k As New ListViewItem
                        If CDbl(exists) = 1 Then
                            If sline.Length = 2 Then
                                k = ListView2.Items.Add("Unknown", 0)
                            End If
                            If sline.Length = 3 Then
                                k = ListView2.Items.Add(sline(2), 0)
                            End If
                            ' Sub-items are added in the order file name, original, quarantined,
                            ' giving the SubItems 1 to 3 that the restore and remove handlers
                            ' read.
                            k.SubItems.Add(getfilenameonly(sline(0)))
                            k.SubItems.Add(sline(0))
                            k.SubItems.Add(sline(1))
                            exists = 0
                        End If
                    End If
                End While
            End Using
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Whitelists the chosen folder path. The writer appends, so earlier entries stay in the file.
    ''' </summary>
    Private Sub Button26_Click(sender As Object, e As EventArgs) Handles Button26.Click
        Try
            If FolderBrowserDialog2.ShowDialog = Windows.Forms.DialogResult.OK Then
                localwhitelist.Add(FolderBrowserDialog2.SelectedPath)
                ListView4.Items.Add(FolderBrowserDialog2.SelectedPath)
                Dim localwhlist As New IO.StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                localwhlist.WriteLine(FolderBrowserDialog2.SelectedPath)
                localwhlist.Close()
            End If
        Catch ex As Exception
            MsgBox(adderror, MsgBoxStyle.Critical)
        End Try
    End Sub

    Private Sub Button27_Click(sender As Object, e As EventArgs) Handles Button27.Click
        ' The FileOk handler below records the chosen file. Cancelling the dialog records nothing.
        OpenFileDialog1.ShowDialog()
    End Sub

    ''' <summary>
    ''' Adds the chosen file path to the whitelist in the same three places as Button26_Click.
    ''' </summary>
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            localwhitelist.Add(OpenFileDialog1.FileName)
            ListView4.Items.Add(OpenFileDialog1.FileName)
            Dim localwhlist As New IO.StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
            localwhlist.WriteLine(OpenFileDialog1.FileName)
            localwhlist.Close()
        Catch ex As Exception
            MsgBox(adderror, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Removes checked entries from ListView4 and from the collection. localwhitelist.xdb is then
    ''' rewritten, without append, from the rows left in ListView4, so ListView4 decides what is
    ''' saved.
    ''' </summary>
    Private Sub Button28_Click(sender As Object, e As EventArgs) Handles Button28.Click
        If ListView4.CheckedItems.Count > 0 Then
            Try
                For Each i As ListViewItem In ListView4.CheckedItems
                    ListView4.Items.Remove(i)
                    localwhitelist.Remove(i.Text)
                Next

                Dim locwlst As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb")
                For x As Integer = 0 To ListView4.Items.Count - 1
                    locwlst.WriteLine(ListView4.Items(x).Text)
                Next
                locwlst.Close()
            Catch ex As Exception
                MsgBox(removeerror, MsgBoxStyle.Critical)
            End Try
        Else
            MsgBox(filenotselected, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' The row text is a full log path, so Process.Start opens it with its associated program.
    ''' Errors here are not caught, unlike in Button29_Click.
    ''' </summary>
    Private Sub ListView3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles ListView3.MouseDoubleClick
        If ListView3.SelectedItems.Count > 0 Then
            For Each i As ListViewItem In ListView3.SelectedItems
                Process.Start(i.Text)
            Next
        Else
            MsgBox(filenotselected, MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub Button29_Click(sender As Object, e As EventArgs) Handles Button29.Click
        If ListView3.SelectedItems.Count > 0 Then
            Try
                For Each i As ListViewItem In ListView3.SelectedItems
                    Process.Start(i.Text)
                Next
            Catch ex As Exception
            End Try
        Else
            MsgBox(selectlog, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Deletes a selected log only if its text equals a path now in the logs folder. ListView3 is
    ''' then rebuilt from the folder, so the list shows what is actually on disk.
    ''' </summary>
    Private Sub Button30_Click(sender As Object, e As EventArgs) Handles Button30.Click

        If ListView3.SelectedItems.Count > 0 Then
            Try
                For Each i As ListViewItem In ListView3.SelectedItems
                    For Each logfile As String In Directory.GetFiles(Application.StartupPath & "\logs")
                        If logfile = i.Text Then
                            File.Delete(logfile)
                        End If
                    Next
                    ListView3.Items.Remove(i)
                Next
            Catch ex As Exception
            End Try

            ListView3.Items.Clear()
            Try
                For Each logfile As String In Directory.GetFiles(Application.StartupPath & "\logs")
                    ListView3.Items.Add(logfile)
                Next
            Catch ex As Exception
            End Try
        Else
            MsgBox(selectlog, MsgBoxStyle.Information)
        End If
    End Sub

    ''' <summary>
    ''' Deletes every file in the logs folder. The first failed delete ends the loop, and the relist
    ''' then shows whatever is left.
    ''' </summary>
    Private Sub Button31_Click(sender As Object, e As EventArgs) Handles Button31.Click
        Try
            For Each logfile As String In Directory.GetFiles(Application.StartupPath & "\logs")
                File.Delete(logfile)
            Next
        Catch ex As Exception
        End Try

        ListView3.Items.Clear()
        Try
            For Each logfile As String In Directory.GetFiles(Application.StartupPath & "\logs")
                ListView3.Items.Add(logfile)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hides the settings page again; Button7_Click is the way back in.
    ''' </summary>
    Private Sub Label33_Click(sender As Object, e As EventArgs) Handles Label33.Click
        settingstab.SendToBack()
        settingstab.Visible = False
    End Sub

    ''' <summary>
    ''' Scan sub-tab handler. DarkGray marks Label20 as current, and the MouseLeave handlers test
    ''' that colour to keep the current label bold. Panel21 gets the green marker and fguardset is
    ''' shown. Having no parameters lets label15_Click and label12_Click call it directly.
    ''' </summary>
    Private Sub label20_Click() Handles Label20.Click
        Label20.ForeColor = Color.DarkGray
        Label19.ForeColor = Color.WhiteSmoke
        Label18.ForeColor = Color.WhiteSmoke

        Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel21.BackColor = Color.FromArgb(34, 194, 84)
        Panel20.BackColor = Color.Transparent
        Panel19.BackColor = Color.Transparent

        fguardset.BringToFront()


    End Sub

    Private Sub label20_MouseEnter(sender As Object, e As EventArgs) Handles Label20.MouseEnter
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label20_MouseLeave(sender As Object, e As EventArgs) Handles Label20.MouseLeave
        ' DarkGray means selected. The selected label keeps the bold font it got on hover; the
        ' others go back to regular.
        If Not Label20.ForeColor = Color.DarkGray Then
            Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Second sub-tab: moves the marker to Panel20 and shows bguardtab.
    ''' </summary>
    Private Sub label19_Click(sender As Object, e As EventArgs) Handles Label19.Click
        Label20.ForeColor = Color.WhiteSmoke
        Label19.ForeColor = Color.DarkGray
        Label18.ForeColor = Color.WhiteSmoke

        Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel20.BackColor = Color.FromArgb(34, 194, 84)
        Panel21.BackColor = Color.Transparent
        Panel19.BackColor = Color.Transparent

        bguardtab.BringToFront()
    End Sub

    Private Sub label19_MouseEnter(sender As Object, e As EventArgs) Handles Label19.MouseEnter
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Bold)

    End Sub

    Private Sub label19_MouseLeave(sender As Object, e As EventArgs) Handles Label19.MouseLeave
        If Not Label19.ForeColor = Color.DarkGray Then
            Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Third sub-tab: moves the marker to Panel19, shows usbguardset and syncs CheckBox17.
    ''' </summary>
    Private Sub label18_Click(sender As Object, e As EventArgs) Handles Label18.Click
        Label20.ForeColor = Color.WhiteSmoke
        Label19.ForeColor = Color.WhiteSmoke
        Label18.ForeColor = Color.DarkGray

        Label20.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label19.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel19.BackColor = Color.FromArgb(34, 194, 84)
        Panel20.BackColor = Color.Transparent
        Panel21.BackColor = Color.Transparent

        usbguardset.BringToFront()

        ' The checkbox is refreshed from firewallenabled each time this page opens, rather than kept
        ' from the last visit.
        If firewallenabled() = True Then
            CheckBox17.Checked = True
        Else
            CheckBox17.Checked = False
        End If

    End Sub

    Private Sub label18_MouseEnter(sender As Object, e As EventArgs) Handles Label18.MouseEnter
        Label18.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label18_MouseLeave(sender As Object, e As EventArgs) Handles Label18.MouseLeave
        If Not Label18.ForeColor = Color.DarkGray Then
            Label18.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' First top-level tab in the group of Label16, Label15 and Label12, whose marker panels are
    ''' Panel18, Panel4 and Panel1.
    ''' </summary>
    Private Sub label16_Click() Handles Label16.Click
        Label16.ForeColor = Color.DarkGray
        Label15.ForeColor = Color.WhiteSmoke
        Label12.ForeColor = Color.WhiteSmoke

        Label15.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label12.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel18.BackColor = Color.FromArgb(34, 194, 84)
        Panel4.BackColor = Color.Transparent
        Panel1.BackColor = Color.Transparent

        gensettab.BringToFront()
    End Sub

    Private Sub label16_MouseEnter(sender As Object, e As EventArgs) Handles Label16.MouseEnter
        Label16.Font = New Font("Segoe UI", 12, FontStyle.Bold)

    End Sub

    Private Sub label16_MouseLeave(sender As Object, e As EventArgs) Handles Label16.MouseLeave
        If Not Label16.ForeColor = Color.DarkGray Then
            Label16.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' Opening scan settings also selects the first sub-tab through label20_Click. It then sets the
    ''' bold font that the call alone does not give.
    ''' </summary>
    Private Sub label15_Click(sender As Object, e As EventArgs) Handles Label15.Click
        Label16.ForeColor = Color.WhiteSmoke
        Label15.ForeColor = Color.DarkGray
        Label12.ForeColor = Color.WhiteSmoke

        Label16.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label12.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel4.BackColor = Color.FromArgb(34, 194, 84)
        Panel18.BackColor = Color.Transparent
        Panel1.BackColor = Color.Transparent
        scansettab.BringToFront()

        label20_Click()
        Label20.Font = New Font("Segoe UI", 12, FontStyle.Bold)

    End Sub

    Private Sub label15_MouseEnter(sender As Object, e As EventArgs) Handles Label15.MouseEnter
        Label15.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label15_MouseLeave(sender As Object, e As EventArgs) Handles Label15.MouseLeave
        If Not Label15.ForeColor = Color.DarkGray Then
            Label15.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' label20_Click runs before procsettab is brought to the front. fguardset is raised first, so
    ''' procsettab ends up on top.
    ''' </summary>
    Private Sub label12_Click(sender As Object, e As EventArgs) Handles Label12.Click
        Label16.ForeColor = Color.WhiteSmoke
        Label15.ForeColor = Color.WhiteSmoke
        Label12.ForeColor = Color.DarkGray

        Label20.Font = New Font("Segoe UI", 12, FontStyle.Bold)
        label20_Click()

        Label15.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label16.Font = New Font("Segoe UI", 12, FontStyle.Regular)

        Panel1.BackColor = Color.FromArgb(34, 194, 84)
        Panel18.BackColor = Color.Transparent
        Panel4.BackColor = Color.Transparent

        procsettab.BringToFront()


    End Sub

    Private Sub label12_MouseEnter(sender As Object, e As EventArgs) Handles Label12.MouseEnter
        Label12.Font = New Font("Segoe UI", 12, FontStyle.Bold)
    End Sub

    Private Sub label12_MouseLeave(sender As Object, e As EventArgs) Handles Label12.MouseLeave
        If Not Label12.ForeColor = Color.DarkGray Then
            Label12.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
    End Sub

    ''' <summary>
    ''' When a password is set and settings are protected, login is shown modally with formw
    ''' "settings". settallow is read afterwards and reset to False, so every opening needs a fresh
    ''' login.
    ''' </summary>
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        If My.Settings.passwordset = True Then
            If My.Settings.protectsettings = True Then
                login.formw = "settings"
                login.ShowDialog()
                If Not settallow = True Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    settallow = False
                End If
            End If
        End If

        settingstab.BringToFront()
        settingstab.Visible = True
    End Sub

    ''' <summary>
    ''' Closure holders for loadhistory, which fills the history page from a background thread;
    ''' their methods run on the UI thread. quarantineline holds the form and the current quarantinedata.xdb
    ''' line split at "|" (original|quarantined|threat name).
    ''' </summary>
    Public Class quarantineline
        ''' <summary>
        ''' The form whose ListView2 receives the rows. getfilenameonly is also called through it.
        ''' </summary>
        Public fn As Form1
        Public spli() As String
    End Class

    ''' <summary>
    ''' Builds one ListView2 row the way Button25_Click does: threat name ("Unknown" for a
    ''' two-field line), file name, original path, quarantined path.
    ''' </summary>
    Public Class quarantinerow
        Public fn As quarantineline
        ''' <summary>
        ''' Set by addunknown or addname, one of which must run first. The sub-item methods then add
        ''' to it in the order file name, original, quarantined.
        ''' </summary>
        Public item As ListViewItem

        Sub addunknown()
            item = fn.fn.ListView2.Items.Add("Unknown", 0)
        End Sub

        Sub addname()
            item = fn.fn.ListView2.Items.Add(fn.spli(2), 0)
        End Sub

        Sub addfilename()
            item.SubItems.Add(fn.fn.getfilenameonly(fn.spli(0)))
        End Sub

        Sub addoriginal()
            item.SubItems.Add(fn.spli(0))
        End Sub

        Sub addquarantined()
            item.SubItems.Add(fn.spli(1))
        End Sub
    End Class

    ''' <summary>
    ''' One log file: add lists its path in ListView3.
    ''' </summary>
    Public Class logrow
        Public fn As Form1
        Public logpath As String

        ''' <summary>
        ''' Copies the fields of another logrow. A Nothing argument leaves fn and logpath unset, and
        ''' add would then fail on fn.
        ''' </summary>
        Sub New(ByVal other As logrow)
            If other IsNot Nothing Then
                fn = other.fn
                logpath = other.logpath
            End If
        End Sub

        Sub add()
            fn.ListView3.Items.Add(logpath)
        End Sub
    End Class

    ''' <summary>
    ''' One local whitelist entry: add lists it in ListView4.
    ''' </summary>
    Public Class whitelistrow
        Public fn As Form1
        Public comp As String

        ''' <summary>
        ''' Copies the fields of another whitelistrow. A Nothing argument leaves fn and comp unset,
        ''' and add would then fail on fn.
        ''' </summary>
        Sub New(ByVal other As whitelistrow)
            If other IsNot Nothing Then
                fn = other.fn
                comp = other.comp
            End If
        End Sub

        Sub add()
            fn.ListView4.Items.Add(comp)
        End Sub
    End Class

End Class
