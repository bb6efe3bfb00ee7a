' Runs the main window's scan controls: links and buttons that may sit behind a password prompt, a
' pro-licence expiry check, a scheduled scan, and three kinds of scan (quick, full and custom
' folder). Each start handler resets the counters, scannerlist and the stopwatch on the UI thread.
' It then starts a background thread that fills scannerlist with file paths. That thread sets the
' progress maximum through Invoke only after queuing has finished, then clears th1done, th2done
' and scanloaddone and starts scannerThread1 and scannerThread2. A new scan starts only while
' Button5's caption equals updatecap, and isscanning keeps the update link and Button6 from
' interrupting a running scan.
Imports System.Deployment.Application
Imports Microsoft.Win32.SafeHandles
Imports System.Runtime.InteropServices
Imports ElneNor
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic.FileIO
Imports System.Security.Cryptography
Imports System
Imports System.Drawing
Imports System.Drawing.Imaging

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub shieldstab_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles shieldstab.Paint
        ' A dark solid border is drawn around the whole panel, whatever part of it is repainted.
        ControlPaint.DrawBorder(e.Graphics, shieldstab.ClientRectangle, Color.FromArgb(25, 25, 25), ButtonBorderStyle.Solid)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub

    ''' <summary>
    ''' Close begins the form's normal closing sequence; the scan threads are all background
    ''' threads, so they don't keep the process alive after it.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Starts an update by clicking Button5 in code, but never while a scan is running. When a
    ''' password is set and updates are protected, the login dialog is shown modally with formw set
    ''' to "update". updallow is read after the dialog closes and then cleared, so the next
    ''' protected click starts from False again.
    ''' </summary>
    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Me.Text)
        Else
            If My.Settings.passwordset = True Then
                If My.Settings.protectupdate = True Then
                    login.formw = "update"
                    login.ShowDialog()
                    If updallow = False Then
                        MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text) : Exit Sub
                    Else
                        updallow = False
                    End If
                End If
            End If
            ' PerformClick raises Button5's Click event as if the user had pressed it, so
            ' Button5's own handler runs here.
            Button5.PerformClick()

        End If
    End Sub

    ''' <summary>
    ''' Opens licence management for pro users and the purchase window for everyone else. The
    ''' password gate follows the update link's pattern but is keyed on protectlicense and
    ''' licenseallow. Unlike Label5, this link is not blocked while a scan runs.
    ''' </summary>
    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label14.Click
        If My.Settings.passwordset = True Then
            If My.Settings.protectlicense = True Then
                login.formw = "license"
                login.ShowDialog()
                If licenseallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text) : Exit Sub
                Else
                    licenseallow = False
                End If
            End If
        End If
        If My.Settings.pro = True Then
            managelicense.Show()
        Else
            Buypro.Show()
        End If
    End Sub

    Private Sub Label11_Click(sender As Object, e As EventArgs) Handles Label11.Click
        About.Show()
    End Sub

    ''' <summary>
    ''' sender is declared As Object, so ForeColor is set through late binding. This needs Option
    ''' Strict Off and colours whichever label raised the event. Every hover handler in this file
    ''' uses the same green.
    ''' </summary>
    Private Sub Label5_MouseEnter(sender As Object, e As EventArgs) Handles Label5.MouseEnter
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub

    ''' <summary>
    ''' Restores DarkGray, the resting colour for Label5 and Label3; the back labels return to
    ''' WhiteSmoke instead.
    ''' </summary>
    Private Sub Label5_MouseLeave(sender As Object, e As EventArgs) Handles Label5.MouseLeave
        sender.ForeColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' Label3's own text records whether the popup is open. When it reads closepopup, the shields
    ''' panel is hidden; otherwise the panel is shown and the text switches to closepopup. The
    ''' password gate applies only to opening, so closing never prompts.
    ''' </summary>
    Private Sub Label3_Click(sender As Object, e As EventArgs) Handles Label3.Click
        If Label3.Text = closepopup Then
            shieldstab.SendToBack() : shieldstab.Visible = False : Label3.Text = mngshields
        Else
            If My.Settings.passwordset = True Then
                If My.Settings.protectshields = True Then
                    login.formw = "shield"
                    login.ShowDialog()
                    If procallow = False Then
                        MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text) : Exit Sub
                    Else
                        procallow = False
                    End If
                End If
            End If
            ' BringToFront raises the panel above its sibling controls in z-order, so it covers
            ' whatever shares that area.
            shieldstab.BringToFront() : shieldstab.Visible = True : Label3.Text = closepopup
        End If
    End Sub

    Private Sub Label3_MouseEnter(sender As Object, e As EventArgs) Handles Label3.MouseEnter
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub

    Private Sub Label3_MouseLeave(sender As Object, e As EventArgs) Handles Label3.MouseLeave
        sender.ForeColor = Color.DarkGray
    End Sub

    ''' <summary>
    ''' One handler serves Label17, Label33 and Label7; it differs from the Label5 and Label3
    ''' handlers only in the colour restored on leave.
    ''' </summary>
    Private Sub backlabel_MouseEnter(sender As Object, e As EventArgs) Handles Label17.MouseEnter, Label33.MouseEnter, Label7.MouseEnter
        sender.ForeColor = Color.FromArgb(28, 147, 64)
    End Sub

    Private Sub backlabel_MouseLeave(sender As Object, e As EventArgs) Handles Label17.MouseLeave, Label33.MouseLeave, Label7.MouseLeave
        sender.ForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' On each tick, checks whether the pro period stored as text in protime has passed. If CDate
    ''' can't parse protime, it throws and the empty Catch swallows it, so nothing changes and the
    ''' timer keeps ticking. For example, a protime one minute in the past makes d1 &lt; d2 true,
    ''' and the whole downgrade below runs.
    ''' </summary>
    Private Sub Timer5_Tick(sender As Object, e As EventArgs) Handles Timer5.Tick
        Try
            Dim d1, d2 As DateTime
            d1 = CDate(My.Settings.protime)
            d2 = DateTime.Now
            If d1 < d2 Then
                ' Stopping the timer first keeps the downgrade and the balloon from repeating on
                ' later ticks.
                Timer5.Stop()
                My.Settings.protime = ""
                My.Settings.pro = False
                Label14.Text = buynow
                CheckBox11.Checked = False
                My.Settings.firewall = False
                CheckBox28.Checked = False
                My.Settings.dashboard = False
                CheckBox24.Checked = False
                ' Dropping pro also removes the password and sets all six protect flags back to
                ' True. If a password is set again later, every guarded action therefore starts
                ' out protected.
                My.Settings.passwordset = False
                My.Settings.password = ""
                My.Settings.protectscan = True
                My.Settings.protectupdate = True
                My.Settings.protectshields = True
                My.Settings.protectlicense = True
                My.Settings.protecthistory = True
                My.Settings.protectsettings = True

                NotifyIcon1.BalloonTipIcon = ToolTipIcon.Warning
                NotifyIcon1.BalloonTipText = proexpired
                NotifyIcon1.BalloonTipTitle = "Telvevik Anti-Malware"
                ' The argument is the balloon timeout in milliseconds, ten seconds here.
                NotifyIcon1.ShowBalloonTip(10000)
                ' Saved only in the expiry branch so the downgrade survives a restart; an
                ' exception earlier in the block skips the save.
                My.Settings.Save()
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Switches between the scanner tab and the scan-type buttons. While a scan runs, it only
    ''' brings the scanner tab forward. The first press, while pressedback is False, sets the flag
    ''' and shows the tab. Later presses pass the scan password gate and replace Button6 with
    ''' Button3, Button4, Button8 and Button23.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click

        If isscanning = True Then
            scannertab.BringToFront()
            Exit Sub
        End If
        If pressedback = False Then
            pressedback = True
            scannertab.BringToFront()
        Else
            If My.Settings.passwordset = True Then
                If My.Settings.protectscan = True Then
                    login.formw = "scan"
                    login.ShowDialog()
                    If scanallow = False Then
                        MsgBox(accessdenied, MsgBoxStyle.Exclamation, Me.Text) : Exit Sub
                    Else
                        scanallow = False
                    End If
                End If
            End If
            Button3.Visible = True
            Button4.Visible = True
            Button8.Visible = True
            Button23.Visible = True

            Button6.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Undoes Button6's reveal by hiding the four scan choices and showing Button6 again; no scan
    ''' state changes.
    ''' </summary>
    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Button3.Visible = False
        Button4.Visible = False
        Button8.Visible = False
        Button23.Visible = False

        Button6.Visible = True
    End Sub

    ''' <summary>
    ''' Starts a quick scan, but only while Button5 shows updatecap; any other caption is treated as
    ''' busy and shows Alreadychecking. The ListView, the visible counters, scannerlist, ffcount and
    ''' the stopwatch are reset first, because the worker appends to scannerlist and counts up from
    ''' zero.
    ''' </summary>
    Private Sub Button23_Click(sender As Object, e As EventArgs) Handles Button23.Click
        If Button5.Text = updatecap Then
            iscustomscan = False
            ' isscanning is set before the worker exists, so Label5 and Button6 already treat the
            ' scan as running.
            isscanning = True
            Button6.Image = My.Resources.appbar_magnify_browse
            viruss = loadingscan
            scanned = "0" : ffcount = 0
            ListView1.Items.Clear()
            Button3.Visible = False
            Button4.Visible = False
            Button8.Visible = False
            Button23.Visible = False

            Button6.Visible = True
            files.Text = "0"
            threats.Text = "0"
            timesec.Text = "00:00:00"
            scannerlist.Clear()
            getmemory()
            ' The string "0" is implicitly converted to an Integer before it is assigned to Value.
            ProgressBar2.Value = "0"
            Timer1.Start()
            Button10.Enabled = True
            watch.Reset()
            watch.Start()
            Try
                ' As a background thread, the quick worker ends with the process instead of
                ' holding it open after the form closes.
                quick = New Thread(AddressOf quickscan)
                quick.Priority = ThreadPriority.Highest
                quick.IsBackground = True
                quick.Start()
            Catch ex As Exception

            End Try
            scannertab.BringToFront()

        Else
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Starts a full scan with the same reset as the quick scan. Only the worker differs (fullscan
    ''' instead of quickscan), and isscanning is set after the counters are cleared rather than
    ''' before.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If Button5.Text = updatecap Then

            iscustomscan = False
            Button6.Image = My.Resources.appbar_magnify_browse
            viruss = loadingscan
            scanned = "0" : ffcount = 0
            Button3.Visible = False
            Button4.Visible = False
            Button8.Visible = False
            Button23.Visible = False

            Button6.Visible = True
            ListView1.Items.Clear()
            files.Text = "0"
            threats.Text = "0"
            timesec.Text = "00:00:00"
            scannerlist.Clear()
            ProgressBar2.Value = "0"
            getmemory()
            watch.Reset()
            watch.Start()
            isscanning = True
            Timer1.Start()
            Button10.Enabled = True
            Try
                full = New Thread(AddressOf fullscan)
                full.Priority = ThreadPriority.Highest
                full.IsBackground = True
                full.Start()
            Catch ex As Exception

            End Try
            scannertab.BringToFront()

        Else
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Starts a custom scan of a folder picked in FolderBrowserDialog1; cancelling the dialog
    ''' leaves every control and counter untouched. customscan reads SelectedPath from the dialog on
    ''' its own thread after this handler returns.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        If Button5.Text = updatecap Then
            If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                iscustomscan = True
                viruss = loadingscan
                Button3.Visible = False
                Button4.Visible = False
                Button8.Visible = False
                Button23.Visible = False

                Button6.Visible = True
                ListView1.Items.Clear()
                scanned = "0" : ffcount = 0
                files.Text = "0"
                threats.Text = "0"
                timesec.Text = "00:00:00"
                scannerlist.Clear()
                ProgressBar2.Value = "0"
                Button6.Image = My.Resources.appbar_magnify_browse
                watch.Reset()
                watch.Start()
                Timer1.Start()
                Button10.Enabled = True
                isscanning = True
                Try
                    custom = New Thread(AddressOf customscan)
                    custom.Priority = ThreadPriority.Highest
                    custom.IsBackground = True
                    custom.Start()
                Catch ex As Exception

                End Try
                scannertab.BringToFront()

            End If
        Else
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
        End If

    End Sub

#Region "Scannerthread"

#Region "Quick"

    ''' <summary>
    ''' Queues the user's Startup folder and the temp folder, each in its own Try so that a failure
    ''' on one still lets the other be queued. Invoke blocks until setprogressmax has run on the UI
    ''' thread, so the maximum counts the whole queue before the workers are created.
    ''' </summary>
    Private Sub quickscan()

        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.Startup))
        Catch ex As Exception
        End Try
        Try
            queuefolder(My.Computer.FileSystem.SpecialDirectories.Temp)
        Catch ex As Exception
        End Try

        Invoke(New MethodInvoker(AddressOf setprogressmax))

        ' The flags are cleared only after setprogressmax has run on the UI thread, which is the
        ' reverse of the order in fullscan and customscan.
        th1done = False
        th2done = False
        scanloaddone = False


        scannerThread1 = New Thread(AddressOf scannerth1) : scannerThread1.IsBackground = True
        scannerThread2 = New Thread(AddressOf scannerth2) : scannerThread2.IsBackground = True


        ' The setting maps five named levels to thread priorities. If scanpriort is False or
        ' scanprior matches none of them, both threads keep the default Normal priority.
        If My.Settings.scanpriort = True Then
            If My.Settings.scanprior = HighestP Then
                scannerThread1.Priority = ThreadPriority.Highest
                scannerThread2.Priority = ThreadPriority.Highest
            ElseIf My.Settings.scanprior = HighP Then
                scannerThread1.Priority = ThreadPriority.AboveNormal
                scannerThread2.Priority = ThreadPriority.AboveNormal
            ElseIf My.Settings.scanprior = NormalP Then
                scannerThread1.Priority = ThreadPriority.Normal
                scannerThread2.Priority = ThreadPriority.Normal
            ElseIf My.Settings.scanprior = LowP Then
                scannerThread1.Priority = ThreadPriority.BelowNormal
                scannerThread2.Priority = ThreadPriority.BelowNormal
            ElseIf My.Settings.scanprior = LowestP Then
                scannerThread1.Priority = ThreadPriority.Lowest
                scannerThread2.Priority = ThreadPriority.Lowest
            End If
        End If

        Try
            ' Both Start calls sit inside one Try, so if the first one throws, the second thread
            ' is never started.
            scannerThread1.Start() : scannerThread2.Start()
        Catch ex As Exception

        End Try


        ' Runs on the UI thread only after both workers have been started, which is when the
        ' progress bar and Label1 become visible.
        Invoke(New MethodInvoker(AddressOf startscancon))

    End Sub

#End Region

#Region "Full"

    ''' <summary>
    ''' Queues the Windows and System folders, roaming and local application data, Startup, the
    ''' program files folders, temp, Documents and Desktop. Each folder has its own Try so that one
    ''' failure doesn't stop the rest. queuefolder already swallows its own errors, so these Trys
    ''' mainly guard the folder lookups.
    ''' </summary>
    Private Sub fullscan()

        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.Windows))
        Catch ex As Exception
        End Try
        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.System))
        Catch ex As Exception
        End Try
        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        Catch ex As Exception
        End Try
        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData))
        Catch ex As Exception
        End Try
        Try
            queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.Startup))
        Catch ex As Exception
        End Try
        Try
            ' On a 64-bit system, the hard-coded Program Files path is queued here and
            ' ProgramFilesX86 below; on a 32-bit system, only ProgramFiles is queued.
            If Environment.Is64BitOperatingSystem = True Then
                queuefolder("C:\Program Files")
            End If
        Catch ex As Exception

        End Try

        Try
            If Environment.Is64BitOperatingSystem = True Then
                queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFilesX86))
            Else
                queuefolder(Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles))
            End If
        Catch ex As Exception

        End Try
        Try
            queuefolder(My.Computer.FileSystem.SpecialDirectories.Temp)
        Catch ex As Exception
        End Try
        Try
            queuefolder(My.Computer.FileSystem.SpecialDirectories.MyDocuments)
        Catch ex As Exception
        End Try
        Try
            queuefolder(My.Computer.FileSystem.SpecialDirectories.Desktop)
        Catch ex As Exception
        End Try

        ' Here the flags are cleared before setprogressmax, and in every case before the new
        ' workers are created, so values left from the previous scan are gone when they start.
        th1done = False
        th2done = False
        scanloaddone = False
        Invoke(New MethodInvoker(AddressOf setprogressmax))

        scannerThread1 = New Thread(AddressOf scannerth1) : scannerThread1.IsBackground = True
        scannerThread2 = New Thread(AddressOf scannerth2) : scannerThread2.IsBackground = True


        If My.Settings.scanpriort = True Then
            If My.Settings.scanprior = HighestP Then
                scannerThread1.Priority = ThreadPriority.Highest
                scannerThread2.Priority = ThreadPriority.Highest
            ElseIf My.Settings.scanprior = HighP Then
                scannerThread1.Priority = ThreadPriority.AboveNormal
                scannerThread2.Priority = ThreadPriority.AboveNormal
            ElseIf My.Settings.scanprior = NormalP Then
                scannerThread1.Priority = ThreadPriority.Normal
                scannerThread2.Priority = ThreadPriority.Normal
            ElseIf My.Settings.scanprior = LowP Then
                scannerThread1.Priority = ThreadPriority.BelowNormal
                scannerThread2.Priority = ThreadPriority.BelowNormal
            ElseIf My.Settings.scanprior = LowestP Then
                scannerThread1.Priority = ThreadPriority.Lowest
                scannerThread2.Priority = ThreadPriority.Lowest
            End If
        End If

        Try
            scannerThread1.Start() : scannerThread2.Start()
        Catch ex As Exception

        End Try


        Invoke(New MethodInvoker(AddressOf startscancon))

    End Sub

#End Region

#Region "Custom"
    ''' <summary>
    ''' Queues every file under the chosen folder with one recursive GetFiles call and falls back to
    ''' the folder-by-folder walk if that call fails. The rest matches fullscan: clear the flags,
    ''' set the progress maximum on the UI thread, start both workers, then show the progress
    ''' controls.
    ''' </summary>
    Private Sub customscan()

        Try

            ' Directory.GetFiles builds the whole array before the loop runs, so one unreadable
            ' subfolder throws before any file is added. The Catch then hands the chosen folder to
            ' queuefolder instead. ffcount drives the progress text: after 250 files viruss reads
            ' loadingscan followed by "- 250".
            For Each filePath As String In Directory.GetFiles(FolderBrowserDialog1.SelectedPath, "*", IO.SearchOption.AllDirectories)
                Dim file As New IO.FileInfo(filePath)
                ' FullName gives the absolute form of the path that GetFiles returned under
                ' SelectedPath.
                scannerlist.Add(file.FullName)
                ffcount = ffcount + 1
                viruss = loadingscan & "- " & ffcount

            Next


        Catch ex As Exception
            Try
                queuefolder(FolderBrowserDialog1.SelectedPath)
            Catch
            End Try
        End Try

        th1done = False
        th2done = False
        scanloaddone = False
        Invoke(New MethodInvoker(AddressOf setprogressmax))

        scannerThread1 = New Thread(AddressOf scannerth1) : scannerThread1.IsBackground = True
        scannerThread2 = New Thread(AddressOf scannerth2) : scannerThread2.IsBackground = True


        If My.Settings.scanpriort = True Then
            If My.Settings.scanprior = HighestP Then
                scannerThread1.Priority = ThreadPriority.Highest
                scannerThread2.Priority = ThreadPriority.Highest
            ElseIf My.Settings.scanprior = HighP Then
                scannerThread1.Priority = ThreadPriority.AboveNormal
                scannerThread2.Priority = ThreadPriority.AboveNormal
            ElseIf My.Settings.scanprior = NormalP Then
                scannerThread1.Priority = ThreadPriority.Normal
                scannerThread2.Priority = ThreadPriority.Normal
            ElseIf My.Settings.scanprior = LowP Then
                scannerThread1.Priority = ThreadPriority.BelowNormal
                scannerThread2.Priority = ThreadPriority.BelowNormal
            ElseIf My.Settings.scanprior = LowestP Then
                scannerThread1.Priority = ThreadPriority.Lowest
                scannerThread2.Priority = ThreadPriority.Lowest
            End If
        End If

        Try
            scannerThread1.Start() : scannerThread2.Start()
        Catch ex As Exception

        End Try


        Invoke(New MethodInvoker(AddressOf startscancon))

    End Sub
#End Region

#End Region

    ''' <summary>
    ''' Starts the scheduled scan once more time than the chosen interval has passed since
    ''' lastautoscan. For Daily, a last scan 25 hours ago puts now minus one day an hour after it,
    ''' so the scan runs; at 23 hours it doesn't. Any schetime other than "Daily" or "Weekly" is
    ''' treated as monthly.
    ''' </summary>
    Private Sub Timer3_Tick(sender As Object, e As EventArgs) Handles Timer3.Tick
        If My.Settings.sche = True Then
            If My.Settings.schetime = "Daily" Then
                If DateTime.Now().AddDays(-1) > My.Settings.lastautoscan Then
                    schedulescn()
                End If
            ElseIf My.Settings.schetime = "Weekly" Then
                If DateTime.Now().AddDays(-7) > My.Settings.lastautoscan Then
                    schedulescn()
                End If
            Else
                If DateTime.Now().AddMonths(-1) > My.Settings.lastautoscan Then
                    schedulescn()
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Starts a quick scan the same way Button23 does, with the same busy check on Button5's
    ''' caption. The quick thread keeps its default priority here.
    ''' </summary>
    Private Sub schedulescn()
        If Button5.Text = updatecap Then

            ' Stamped before the scan starts, so on the next Timer3 tick the interval has not yet
            ' passed and a second scan is not started.
            My.Settings.lastautoscan = DateTime.Now()
            Button6.Image = My.Resources.appbar_magnify_browse
            viruss = loadingscan
            scanned = "0" : ffcount = 0
            ListView1.Items.Clear()
            Button10.Enabled = True
            Button3.Visible = False
            Button4.Visible = False
            Button8.Visible = False
            Button23.Visible = False

            Button6.Visible = True
            files.Text = "0"
            threats.Text = "0"
            timesec.Text = "00:00:00"
            scannerlist.Clear()
            ProgressBar2.Value = "0"
            getmemory()
            watch.Reset()
            watch.Start()
            isscanning = True
            Timer1.Start()
            Button10.Enabled = True
            Try
                quick = New Thread(AddressOf quickscan) : quick.IsBackground = True : quick.Start()
            Catch ex As Exception

            End Try
            scannertab.BringToFront()

        Else
            MsgBox(Alreadychecking, MsgBoxStyle.Information, Nothing)
        End If
    End Sub


    ''' <summary>
    ''' Queues every file under the folder into scannerlist, walking the subfolders one by one so a
    ''' folder that can't be read is passed over and the walk goes on.
    ''' </summary>
    Private Sub queuefolder(ByVal folder As String)
        ' Files and subfolders are read in separate Trys, so an unreadable file listing still lets
        ' the subfolders be walked, and a failure in one subfolder ends only that branch.
        ' Recursion goes as deep as the folder tree. A folder holding 3 files and one subfolder of
        ' 2 raises ffcount by 5, and viruss ends with "- 5".
        Try
            For Each filePath As String In Directory.GetFiles(folder)
                scannerlist.Add(filePath)
                ffcount = ffcount + 1
                viruss = loadingscan & "- " & ffcount
            Next
        Catch ex As Exception
        End Try
        Try
            For Each subfolder As String In Directory.GetDirectories(folder)
                queuefolder(subfolder)
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread once the files are queued: the progress bar counts up to them.
    ''' </summary>
    Private Sub setprogressmax()
        ' If nothing was queued, Maximum becomes 0. ProgressBar rejects a Value above Maximum, so
        ' this count caps how far the bar can be advanced.
        ProgressBar2.Maximum = scannerlist.Count
    End Sub

    ''' <summary>
    ''' Has the same effect as setprogressmax, so it too must run on the UI thread.
    ''' </summary>
    Private Sub addvirusdb()
        setprogressmax()
    End Sub

    ''' <summary>
    ''' Shows the scan as running: the end of a scan hides the progress bar and Label1, and the
    ''' pause button is enabled only while a scan runs.
    ''' </summary>
    Private Sub startscancon()
        ProgressBar2.Visible = True
        Label1.Visible = True
        Button14.Enabled = True
    End Sub

    ''' <summary>
    ''' Has the same effect as startscancon and likewise touches controls, so it must run on the UI
    ''' thread.
    ''' </summary>
    Private Sub starttimer()
        startscancon()
    End Sub

End Class
