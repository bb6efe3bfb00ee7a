' Finishes a database update, checks the local .xdb database files, and fills the history, log and
' whitelist views. Both download handlers copy a finished temp file over its live list and then
' raise a completion flag. Timer2 polls all nine flags, then restores the update button, reloads
' the databases with loaddb and reruns checkdb. checkdb restores the two heuristic lists from
' embedded resources, flags files that are missing or too small, and starts checkupdate on a
' background thread when anything was flagged. loadhistory runs on a worker thread and passes each
' list row to the UI thread through Invoke, with qualoading preventing a second concurrent load.
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "downloader"
    ''' <summary>
    ''' Handles the end of the reglist download. On cancel, the flag is still raised so Timer2 can
    ''' finish, and the partial temp file is removed.
    ''' </summary>
    Private Sub regdownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles regdownload.DownloadFileCompleted
        If cancelbtn Then
            regupdatec = True
            If File.Exists(Application.StartupPath & "\database\reglist2.xdb") Then
                File.Delete(Application.StartupPath & "\database\reglist2.xdb")
            End If
        Else
            'download compelet
            updnumber += 1
            ' dl is run through Invoke so that it executes on the form's UI thread, whichever
            ' thread raises this event.
            Invoke(Sub() dl())
            Try
                ' Overwrites the live list with the downloaded one. A failed download or copy is
                ' shown and keeps the list's old version, so the next update fetches it again.
                If e.Error IsNot Nothing Then Throw e.Error
                ' Overwrite is True because reglist.xdb normally already exists.
                ' My.Settings.reglist is only set to regupd after the copy succeeds, so the
                ' recorded version never runs ahead of the file on disk.
                File.Copy(Application.StartupPath & "\database\reglist2.xdb", Application.StartupPath & "\database\reglist.xdb", True)
                My.Settings.reglist = regupd
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
            End Try

            ' The temp file is deleted on both success and failure. The flag is raised only
            ' afterwards, so Timer2 cannot move on while the temp file still exists.
            File.Delete(Application.StartupPath & "\database\reglist2.xdb")
            regupdatec = True
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the reglist handler, applied to complist.xdb and My.Settings.complist.
    ''' </summary>
    Private Sub compdownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles compdownload.DownloadFileCompleted
        If cancelbtn Then
            ' cancel
            compupdatec = True
            If File.Exists(Application.StartupPath & "\database\complist2.xdb") Then
                File.Delete(Application.StartupPath & "\database\complist2.xdb")
            End If
        Else
            'download compelet
            updnumber += 1
            ' dm is marshalled to the UI thread with Invoke, like dl in the reglist handler.
            Invoke(Sub() dm())
            Try
                If e.Error IsNot Nothing Then Throw e.Error
                ' The live complist.xdb is replaced only when the download reported no error;
                ' otherwise the exception goes to the message box below.
                File.Copy(Application.StartupPath & "\database\complist2.xdb", Application.StartupPath & "\database\complist.xdb", True)
                My.Settings.complist = compupd
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
            End Try

            ' Cleanup and the flag are set after the copy attempt whatever its outcome, so a
            ' failed copy still counts as finished for Timer2.
            File.Delete(Application.StartupPath & "\database\complist2.xdb")
            compupdatec = True
        End If
    End Sub
    ''' <summary>
    ''' Polls until every update part has set its completion flag, then runs the finishing steps
    ''' once and stops itself.
    ''' </summary>
    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' regupdatec appears twice, so there are nine distinct flags, matching the "0/9" counter
        ' that Timer4 writes on Button5.
        If mupdatec And dupdatec And hupdatec And h2updatec And wupdatec And regupdatec And vendorupdatec And wupdatec2 And regupdatec And compupdatec Then
            Timer2.Stop()
            ComboBox1.Enabled = True
            If cancelbtn Then
                Label42.Text = updateneed
                actioncentercheck()
                ' cancelupd clears cancelbtn, so the next update round does not see a stale
                ' cancel.
                cancelupd()
            Else
                Label42.Text = updated1
                actioncentercheck()
                If Not My.Settings.automode Then
                    ' Timer4 and checkdb set silent to "3", so updates they start never open the
                    ' Updated form. Only silent values "1" or "2" do, and only outside automode.
                    If silent = "1" Or silent = "2" Then
                        Updated.Show()
                    End If

                End If
                My.Settings.ls = Date.Now
                Label5.Text = lastupdcheck & " " & My.Settings.ls
                ' Restores the idle layout of Button5 (103 by 93, bottom-centred), undoing the 103
                ' by 70 top-centred layout that Timer4 sets while updating.
                Button5.Width = 103
                Button5.TextAlign = ContentAlignment.BottomCenter
                Button5.Height = 93
                Button11.Visible = False
                Button11.Enabled = True
                Button5.Text = updatecap
                If My.Settings.updatelog Then
                    savelogupd()
                End If
            End If
            ' loaddb runs after both a cancel and a success, so the in-memory lists always match
            ' whatever files are on disk now.
            loaddb()
            If silent = "1" Then
                Try
                    ' Any failure in prepproc is ignored so that the database check below still
                    ' runs.
                    prepproc()
                Catch ex As Exception

                End Try
            End If
            ' corrupt is reset here because checkdb only ever sets it to 1. Without the reset, a
            ' flag left over from an earlier check would start another repair thread.
            corrupt = 0
            checkdb()
        End If
    End Sub
    ''' <summary>
    ''' Puts the update button back into its idle state and re-enables the controls that an update
    ''' disables.
    ''' </summary>
    Private Sub cancelupd()
        cancelbtn = False
        ComboBox1.Enabled = True
        Button5.Text = updatecap
        Button5.Width = 103
        Button5.TextAlign = ContentAlignment.BottomCenter
        Button5.Height = 93
        Button11.Enabled = True
        Button11.Visible = False
    End Sub
    ''' <summary>
    ''' Writes one update report to a new file under logs, named by day-month-year and h-mm-ss. The
    ''' whole method fails silently.
    ''' </summary>
    Private Sub savelogupd()
        Try
            Using writer As New System.IO.StreamWriter(Application.StartupPath & "\logs\updatelog" & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".txt", True)
                writer.WriteLine(updatereport)
                writer.WriteLine(datetime1 & " " & Date.Now)
                ' The nine version settings are parsed as Double using the current culture. A
                ' parse failure jumps to the empty Catch after the first two lines have already
                ' been written, leaving a shorter log.
                Dim viruslistv As Double
                Dim dailyv As Double
                Dim heurv As Double
                Dim hwhitelist As Double
                Dim regx As Double
                Dim malvend As Double
                Dim whitev As Double
                Dim heurbv As Double
                Dim compdbv As Double
                Dim allversion As String
                viruslistv = Double.Parse(My.Settings.maindb)
                dailyv = Double.Parse(My.Settings.dailydb)
                heurv = Double.Parse(My.Settings.heurlist)
                hwhitelist = Double.Parse(My.Settings.whitelist)
                regx = Double.Parse(My.Settings.reglist)
                malvend = Double.Parse(My.Settings.malvendor)
                whitev = Double.Parse(My.Settings.whitelist2)
                heurbv = Double.Parse(My.Settings.heurlist2)
                compdbv = Double.Parse(My.Settings.complist)
                ' The Double sum is converted to a String on assignment. For example, all nine
                ' settings at "1" give "9", so the logged figure is a total, not a single version.
                allversion = viruslistv + dailyv + heurv + hwhitelist + regx + malvend + whitev + heurbv + compdbv
                writer.WriteLine(upodsuccess & " " & allversion)
                writer.WriteLine("--------------------------------------------------------------------------")
                writer.Close()
            End Using
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Fires while Timer4 runs and starts a new checkupdate thread on every tick when no scan is
    ''' active. It is skipped during a scan.
    ''' </summary>
    Private Sub Timer4_Tick(sender As Object, e As EventArgs) Handles Timer4.Tick
        If isscanning = False Then
            Button5.Text = updatingcap & "0/9"
            Button5.Width = 103
            Button5.Height = 70
            Button5.TextAlign = ContentAlignment.TopCenter
            Button11.Visible = True
            ' silent "3" suppresses the Updated form when Timer2 completes this run.
            silent = "3"
            updatework = New System.Threading.Thread(AddressOf checkupdate)
            updatework.IsBackground = True
            ' IsBackground lets the application exit without waiting for this thread to finish.
            updatework.Priority = System.Threading.ThreadPriority.AboveNormal
            updatework.Start()
        End If
    End Sub
    ''' <summary>
    ''' Validates each database file by existence and minimum size. Every bad file sets corrupt = 1
    ''' and resets its version setting to 1, and at the end one background checkupdate is started if
    ''' anything was bad.
    ''' </summary>
    Private Sub checkdb()


        If File.Exists(Application.StartupPath & "\database\heurlist.xdb") Then
            Dim fileInfo As New System.IO.FileInfo(Application.StartupPath & "\database\heurlist.xdb")
            ' The heuristic list is also treated as bad when its in-memory copy bytelist is empty
            ' or the file is under 100 bytes.
            If bytelist Is Nothing Or bytelist.Count = 0 Or fileInfo.Length < 100 Then
                corrupt = 1
                My.Settings.heurlist = 1
                Try
                    ' Only the in-memory bytelist is rebuilt from the embedded resource, through a
                    ' temporary heurlist3.xdb that is deleted afterwards. heurlist.xdb on disk is
                    ' left unchanged.
                    SaveFromResources(Application.StartupPath & "\database\heurlist3.xdb", My.Resources.heurlist)
                    Dim testfile As String = Application.StartupPath & "\database\heurlist3.xdb"
                    Using totalread2 As StreamReader = New StreamReader(testfile)

                        Dim line As String
                        bytelist.Clear()
                        ' Reads line by line until ReadLine returns Nothing. InlineAssignHelper
                        ' stores each line in line and returns it for the test.
                        Do While InlineAssignHelper(line, totalread2.ReadLine) IsNot Nothing
                            bytelist.Add(line)
                        Loop

                    End Using
                    System.IO.File.Delete(Application.StartupPath & "\database\heurlist3.xdb")
                Catch ex As Exception

                End Try

            End If
        Else
            corrupt = 1
            My.Settings.heurlist = 1
            ' When the file is missing, the same restore runs without a Try, so a failure here
            ' propagates to the caller, such as Timer2_Tick.
            SaveFromResources(Application.StartupPath & "\database\heurlist3.xdb", My.Resources.heurlist)
            Dim testfile As String = Application.StartupPath & "\database\heurlist3.xdb"
            Using totalread2 As StreamReader = New StreamReader(testfile)

                Dim line As String
                bytelist.Clear()
                Do While InlineAssignHelper(line, totalread2.ReadLine) IsNot Nothing
                    bytelist.Add(line)
                Loop

            End Using
            System.IO.File.Delete(Application.StartupPath & "\database\heurlist3.xdb")
        End If
        If File.Exists(Application.StartupPath & "\database\heurblist.xdb") Then
            Dim fileInfo As New System.IO.FileInfo(Application.StartupPath & "\database\heurblist.xdb")
            ' The second heuristic list uses a lower limit of 50 bytes, and its version is kept in
            ' heurlist2.
            If bytelist2 Is Nothing Or bytelist2.Count = 0 Or fileInfo.Length < 50 Then
                corrupt = 1
                My.Settings.heurlist2 = 1
                Try
                    SaveFromResources(Application.StartupPath & "\database\heurblist3.xdb", My.Resources.heurlist2)


                    Dim testfile2 As String = Application.StartupPath & "\database\heurblist3.xdb"
                    Using totalread3 As StreamReader = New StreamReader(testfile2)

                        Dim line2 As String
                        bytelist2.Clear()
                        Do While InlineAssignHelper(line2, totalread3.ReadLine) IsNot Nothing
                            bytelist2.Add(line2)
                        Loop

                    End Using
                    System.IO.File.Delete(Application.StartupPath & "\database\heurblist3.xdb")
                Catch ex As Exception

                End Try

            End If
        Else
            corrupt = 1
            My.Settings.heurlist2 = 1
            SaveFromResources(Application.StartupPath & "\database\heurblist3.xdb", My.Resources.heurlist2)
            Dim testfile2 As String = Application.StartupPath & "\database\heurblist3.xdb"
            Using totalread3 As StreamReader = New StreamReader(testfile2)

                Dim line2 As String
                bytelist2.Clear()
                Do While InlineAssignHelper(line2, totalread3.ReadLine) IsNot Nothing
                    bytelist2.Add(line2)
                Loop

            End Using
            System.IO.File.Delete(Application.StartupPath & "\database\heurblist3.xdb")
        End If
        ' The remaining lists are checked by size only. For example, a 20-byte dailylist.xdb is
        ' under 32, so corrupt becomes 1 and dailydb becomes 1.
        If File.Exists(Application.StartupPath & "\database\dailylist.xdb") Then
            Dim fileInfo As New System.IO.FileInfo(Application.StartupPath & "\database\dailylist.xdb")
            If fileInfo.Length < 32 Then
                corrupt = 1
                My.Settings.dailydb = 1
            End If
        Else
            corrupt = 1
            My.Settings.dailydb = 1
        End If
        If File.Exists(Application.StartupPath & "\database\viruslist.xdb") Then
            Dim fileInfo4 As New System.IO.FileInfo(Application.StartupPath & "\database\viruslist.xdb")
            If fileInfo4.Length < 32 Then
                corrupt = 1
                My.Settings.maindb = 1
            End If
        Else
            corrupt = 1
            My.Settings.maindb = 1
        End If
        If File.Exists(Application.StartupPath & "\database\malvendor.xdb") Then
            Dim fileInfo4 As New System.IO.FileInfo(Application.StartupPath & "\database\malvendor.xdb")
            If fileInfo4.Length < 32 Then
                corrupt = 1
                My.Settings.malvendor = 1
            End If
        Else
            corrupt = 1
            My.Settings.malvendor = 1
        End If
        If File.Exists(Application.StartupPath & "\database\reglist.xdb") Then
            Dim fileInfo5 As New System.IO.FileInfo(Application.StartupPath & "\database\reglist.xdb")
            If fileInfo5.Length < 32 Then
                corrupt = 1
                My.Settings.reglist = 1
            End If
        Else
            corrupt = 1
            My.Settings.reglist = 1
        End If
        If File.Exists(Application.StartupPath & "\database\whitelist.xdb") Then
            Dim fileInfo2 As New System.IO.FileInfo(Application.StartupPath & "\database\whitelist.xdb")
            If fileInfo2.Length < 32 Then
                corrupt = 1
                My.Settings.whitelist = 1
            End If
        Else
            corrupt = 1
            My.Settings.whitelist = 1
        End If
        ' dailywl.xdb maps to the whitelist2 setting, not to a setting named after the file.
        If File.Exists(Application.StartupPath & "\database\dailywl.xdb") Then
            Dim fileInfo2 As New System.IO.FileInfo(Application.StartupPath & "\database\dailywl.xdb")
            If fileInfo2.Length < 32 Then
                corrupt = 1
                My.Settings.whitelist2 = 1
            End If
        Else
            corrupt = 1
            My.Settings.whitelist2 = 1
        End If
        If File.Exists(Application.StartupPath & "\database\complist.xdb") Then
            Dim fileInfo6 As New System.IO.FileInfo(Application.StartupPath & "\database\complist.xdb")
            If fileInfo6.Length < 32 Then
                corrupt = 1
                My.Settings.complist = 1
            End If
        Else
            corrupt = 1
            My.Settings.complist = 1
        End If
        ' Only one repair thread is started, however many files were flagged above.
        If corrupt = 1 Then
            fixdb = New System.Threading.Thread(AddressOf checkupdate)
            fixdb.IsBackground = True
            silent = "3"


            fixdb.Priority = System.Threading.ThreadPriority.AboveNormal
            fixdb.Start()
        End If
    End Sub
    Private Sub Button9_Click(sender As Object, e As EventArgs) Handles Button9.Click
        ' The login dialog is shown only when both a password and history protection are enabled.
        If My.Settings.passwordset Then
            If My.Settings.protecthistory Then
                login.formw = "history"
                login.ShowDialog()
                If histallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                Else
                    ' histallow is cleared after a successful check, so every later opening asks
                    ' for the password again.
                    histallow = False
                End If
            End If
        End If
        Panel2.BringToFront()
        ' qualoading is set before the worker starts and cleared at the end of loadhistory. A
        ' click during a load just shows the panel without starting a second load.
        If qualoading = True Then

        Else
            Dim qt As New System.Threading.Thread(AddressOf loadhistory)
            qualoading = True
            ' The three views are cleared here, on the UI thread, before the worker adds rows to
            ' them again.
            ListView2.Items.Clear()
            ListView3.Items.Clear()
            ListView4.Items.Clear()
            qt.IsBackground = True
            qt.Priority = System.Threading.ThreadPriority.Normal
            qt.Start()
        End If
    End Sub
    Private Sub Label17_Click(sender As Object, e As EventArgs) Handles Label17.Click
        hometab.BringToFront()

    End Sub
#End Region
#Region "Quarantine"
    ''' <summary>
    ''' Fills the quarantine, log and whitelist views in three independent Try blocks, so a failure
    ''' in one section does not stop the others.
    ''' </summary>
    Private Sub loadhistory()
        Try
            Dim line As String

            ' A single quarantineline is shared by all rows, and its spli is overwritten on every
            ' line. Invoke waits for each row method to return, so each row reads its own line's
            ' fields before the next line replaces them.
            Dim fn As New quarantineline
            fn.fn = Me

            Using tradload As StreamReader = New StreamReader(Application.StartupPath & "\quarantinedata.xdb")
                Do While tradload.Peek() <> -1
                    line = tradload.ReadLine
                    If Not line = "" Then
                        Dim rt As New quarantinerow
                        rt.fn = fn
                        fn.spli = line.Split("|")
                        ' Field 1 is the quarantined file path. A line with no "|" has no field 1,
                        ' and the exception ends the whole quarantine loop, skipping the lines
                        ' after it.
                        If File.Exists(fn.spli(1)) Then
                            exists = 1
                        End If
                        rt.item = New ListViewItem
                        ' Entries whose quarantined file no longer exists are not listed. A line
                        ' with two fields uses addunknown and one with three fields uses addname.
                        If exists = 1 Then
                            ' A line with four or more fields gets neither addunknown nor addname,
                            ' but still gets the other three columns.
                            If fn.spli.Length = 2 Then
                                Invoke(Sub() rt.addunknown())
                            End If
                            If fn.spli.Length = 3 Then
                                Invoke(Sub() rt.addname())
                            End If

                            Invoke(Sub() rt.addfilename())
                            Invoke(Sub() rt.addoriginal())
                            Invoke(Sub() rt.addquarantined())
                            ' exists is a form field that is cleared only after a row is added, so
                            ' it is 0 again for the next line.
                            exists = 0
                        End If
                    End If
                Loop

            End Using
        Catch ex As Exception

        End Try
        Try
            Dim logentry As logrow
            ' Each file found in the logs folder becomes one row.
            For Each str As String In Directory.GetFiles(Application.StartupPath & "\logs")
                ' Each logrow is built from the previous entry. Reusing the variable is workable
                ' because Invoke completes add before the next iteration.
                logentry = New logrow(logentry)
                logentry.logpath = str
                logentry.fn = Me
                Invoke(Sub() logentry.add())
            Next
        Catch ex As Exception

        End Try
        Try

            Dim wlentry As whitelistrow
            For Each comp As String In localwhitelist
                wlentry = New whitelistrow(wlentry)
                wlentry.comp = comp
                wlentry.fn = Me

                ' Blank whitelist entries are skipped, but they still create a whitelistrow.
                If Not comp = "" Then
                    Invoke(Sub() wlentry.add())
                End If
            Next
        Catch ex As Exception

        End Try
        ' Runs even if all three sections failed, so the history button can start a new load.
        qualoading = False
    End Sub
    Private Sub historytab_MouseEnter(sender As Object, e As EventArgs) Handles Label2.MouseEnter, Label4.MouseEnter, Label22.MouseEnter
        ' sender is late-bound, so any of the three handled labels gets the bold font.
        sender.Font = New Font("Segoe UI", 12, FontStyle.Bold)

    End Sub
    Private Sub historytab_MouseLeave(sender As Object, e As EventArgs) Handles Label2.MouseLeave, Label4.MouseLeave, Label22.MouseLeave
        ' The selected tab label is marked by DarkGray text. It keeps its bold font, and only the
        ' other labels go back to regular.
        If Not Label4.ForeColor = Color.DarkGray Then
            Label4.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
        If Not Label22.ForeColor = Color.DarkGray Then
            Label22.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If
        If Not Label2.ForeColor = Color.DarkGray Then
            Label2.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        End If

    End Sub
    ''' <summary>
    ''' Selects the Label4 tab. Its green marker is Panel7 and its content is Panel8; the other two
    ''' labels are reset to WhiteSmoke and regular.
    ''' </summary>
    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click

        Label2.ForeColor = Color.WhiteSmoke
        Label22.ForeColor = Color.WhiteSmoke
        Label4.ForeColor = Color.DarkGray
        Label2.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label22.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel3.BackColor = Color.Transparent
        Panel7.BackColor = Color.FromArgb(34, 194, 84)
        Panel6.BackColor = Color.Transparent
        Panel8.BringToFront()
    End Sub

    ''' <summary>
    ''' Selects the Label22 tab, with Panel6 as the marker and Panel9 as the content.
    ''' </summary>
    Private Sub Label22_Click(sender As Object, e As EventArgs) Handles Label22.Click
        Label2.ForeColor = Color.WhiteSmoke
        Label4.ForeColor = Color.WhiteSmoke
        Label22.ForeColor = Color.DarkGray
        Label2.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label4.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel3.BackColor = Color.Transparent
        Panel6.BackColor = Color.FromArgb(34, 194, 84)
        Panel7.BackColor = Color.Transparent
        Panel9.BringToFront()
    End Sub

    ''' <summary>
    ''' Selects the Label2 tab, with Panel3 as the marker and resulttab as the content.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Label22.ForeColor = Color.WhiteSmoke
        Label4.ForeColor = Color.WhiteSmoke
        Label2.ForeColor = Color.DarkGray
        Label4.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Label22.Font = New Font("Segoe UI", 12, FontStyle.Regular)
        Panel6.BackColor = Color.Transparent
        Panel3.BackColor = Color.FromArgb(34, 194, 84)
        Panel7.BackColor = Color.Transparent
        resulttab.BringToFront()
    End Sub

#End Region
End Class
