' Picks up scan requests left as files in the privolix folder under appData, runs each one as a
' custom scan, and provides the pause, resume and cancel controls for a running scan. Timer6 polls
' for a request only while isscanning is False. It reads the request into rscan, deletes the file,
' resets the scan display and starts the background thread custom on rightclickscan.
' rightclickscan turns rscan into paths in scannerlist, runs addvirusdb and starttimer on the UI
' thread, then starts the two scanner threads. isscanning is set by the timer and cleared only by
' Button10 after cancelscan, so no new request is read while a scan is running.
Imports System.Runtime.InteropServices
Imports System.Threading
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic.CallType
Imports System.Security.Principal
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only one request is handled per tick. The folder request (rightclickscanfol.xdb) is checked
    ''' first, and the file request (rightclickscanfil.xdb) is checked only when no folder request
    ''' exists.
    ''' </summary>
    Private Sub Timer6_Tick(sender As Object, e As EventArgs) Handles Timer6.Tick
        If isscanning = False Then
            If System.IO.File.Exists(appData & "\privolix\rightclickscanfol.xdb") = True Then
                ' This sleep, like the 100 ms retry sleeps, runs on the UI thread, so the form
                ' does not respond while it lasts.
                Thread.Sleep(500)
                iscustomscan = True
                ' isscanning is set before the thread starts, so later ticks skip both request
                ' files until Button10 clears it.
                isscanning = True
                ' If both reads fail, the error is dropped and rscan stays empty, so nothing of the
                ' previous request is scanned again.
                rscan = ""
                Try
                    rscan = My.Computer.FileSystem.ReadAllText(appData & "\privolix\rightclickscanfol.xdb")
                Catch ex As Exception
                    Try
                        Thread.Sleep(100)
                        rscan = My.Computer.FileSystem.ReadAllText(appData & "\privolix\rightclickscanfol.xdb")
                    Catch exc As Exception
                    End Try
                End Try
                ' Deleting the request keeps the next idle tick from reading it again. If both
                ' delete attempts fail, the file stays and the same request runs again after this
                ' scan is cancelled.
                Try
                    System.IO.File.Delete(appData & "\privolix\rightclickscanfol.xdb")
                Catch ex As Exception
                    Try
                        Thread.Sleep(100)
                        System.IO.File.Delete(appData & "\privolix\rightclickscanfol.xdb")
                    Catch ecx As Exception
                    End Try
                End Try
                ' rightfolderscan tells rightclickscan to expand each entry as a folder. The file
                ' branch below sets it to False, so each entry is added as a single file path.
                rightfolderscan = True
                Button6.Image = My.Resources.appbar_magnify_browse
                viruss = loadingscan
                scanned = "0"
                ' These lines clear the counters, list and progress of any earlier scan before the
                ' new one reports into them.
                ffcount = 0
                ListView1.Items.Clear()
                files.Text = "0"
                threats.Text = "0"
                timesec.Text = "00:00:00"
                scannerlist.Clear()
                ProgressBar2.Value = "0"
                watch.Reset()
                watch.Start()
                Timer1.Start()
                scannertab.BringToFront()
                Button10.Enabled = True
                ' The list building runs on a separate background thread so the UI thread stays
                ' free. cancelscan can abort this thread through the field custom.
                custom = New Thread(AddressOf rightclickscan)
                custom.IsBackground = True
                custom.Start()
                settingstab.SendToBack()
                settingstab.Visible = False
                scannertab.BringToFront()
                Me.ShowInTaskbar = True
                Me.Show()
                Me.BringToFront()
            Else
                If System.IO.File.Exists(appData & "\privolix\rightclickscanfil.xdb") = True Then
                    Thread.Sleep(500)
                    iscustomscan = True
                    isscanning = True
                    rscan = ""
                    Try
                        rscan = My.Computer.FileSystem.ReadAllText(appData & "\privolix\rightclickscanfil.xdb")
                    Catch ex As Exception
                        Try
                            Thread.Sleep(100)
                            rscan = My.Computer.FileSystem.ReadAllText(appData & "\privolix\rightclickscanfil.xdb")
                        Catch ecx As Exception
                        End Try
                    End Try
                    Try
                        System.IO.File.Delete(appData & "\privolix\rightclickscanfil.xdb")
                    Catch ex As Exception
                        Try
                            Thread.Sleep(100)
                            System.IO.File.Delete(appData & "\privolix\rightclickscanfil.xdb")
                        Catch exb As Exception
                        End Try
                    End Try
                    rightfolderscan = False
                    Button6.Image = My.Resources.appbar_magnify_browse
                    viruss = loadingscan
                    scanned = "0"
                    ffcount = 0
                    ListView1.Items.Clear()
                    files.Text = "0"
                    threats.Text = "0"
                    timesec.Text = "00:00:00"
                    scannerlist.Clear()
                    ProgressBar2.Value = "0"
                    watch.Reset()
                    watch.Start()
                    iscustomscan = True
                    Timer1.Start()
                    scannertab.BringToFront()
                    Button10.Enabled = True
                    custom = New Thread(AddressOf rightclickscan)
                    custom.IsBackground = True
                    custom.Start()
                    settingstab.SendToBack()
                    settingstab.Visible = False
                    scannertab.BringToFront()
                    Me.ShowInTaskbar = True
                    Me.Show()
                    Me.BringToFront()
                End If
            End If
        End If
    End Sub
    Private Sub rightclickscan()
        ' Entries are separated by "|", and the last split element is never used as a path. For
        ' example, "C:\a|C:\b|" splits into "C:\a", "C:\b" and "", and only the first two are
        ' scanned. An empty rscan splits into one element, so no branch adds anything and
        ' scannerlist stays empty.
        Dim spliter() As String = rscan.Split(New Char() {"|"c})
        ' Two elements means a single entry, which is then read from element 0 alone.
        If spliter.Length = 2 Then
            If rightfolderscan = True Then
                Try
                    ' GetFiles builds its whole array before the loop runs. If the recursive
                    ' listing throws, for example on one unreadable subfolder, nothing from it has
                    ' been added, and the retry falls back to the top folder's files only.
                    For Each apath In System.IO.Directory.GetFiles(spliter(0), "*", IO.SearchOption.AllDirectories)
                        Dim f As New System.IO.FileInfo(apath)
                        scannerlist.Add(f.FullName)
                    Next
                Catch ex As Exception
                    Try
                        For Each apath In System.IO.Directory.GetFiles(spliter(0), "*", IO.SearchOption.TopDirectoryOnly)
                            Dim f As New System.IO.FileInfo(apath)
                            If scannerlist.Contains(f.FullName) = False Then
                                scannerlist.Add(f.FullName)
                            End If
                        Next
                    Catch exc As Exception
                    End Try
                End Try
            Else
                ' scannerlist was cleared by Timer6, so one file entry needs no duplicate check.
                scannerlist.Add(spliter(0))
            End If
        Else
            If rightfolderscan = True Then
                ' Each folder is listed on its own inside a Try. A failing folder falls back to
                ' its top level or is skipped, and the remaining folders are still listed.
                For i As Integer = 0 To spliter.Length - 2
                    Try
                        For Each apath In System.IO.Directory.GetFiles(spliter(i), "*", IO.SearchOption.AllDirectories)
                            Dim f As New System.IO.FileInfo(apath)
                            scannerlist.Add(f.FullName)
                        Next
                    Catch ex As Exception
                        Try
                            For Each apath In System.IO.Directory.GetFiles(spliter(i), "*", IO.SearchOption.TopDirectoryOnly)
                                Dim f As New System.IO.FileInfo(apath)
                                If scannerlist.Contains(f.FullName) = False Then
                                    scannerlist.Add(f.FullName)
                                End If
                            Next
                        Catch exc As Exception
                        End Try
                    End Try
                Next
            Else
                Try
                    For i As Integer = 0 To spliter.Length - 2
                        ' A file listed more than once in the request is added only once.
                        If scannerlist.Contains(spliter(i)) = False Then
                            scannerlist.Add(spliter(i))
                        End If
                    Next
                Catch ex As Exception
                End Try
            End If
        End If
        ' These flags are cleared before the scanner threads exist, so no leftover True value from
        ' an earlier scan is present when they start.
        th1done = False
        th2done = False
        scanloaddone = False
        ' Invoke waits until addvirusdb has finished on the UI thread, so it completes before
        ' either scanner thread starts.
        Me.Invoke(New MethodInvoker(AddressOf addvirusdb))
        scannerThread1 = New Thread(AddressOf scannerth1)
        scannerThread1.IsBackground = True
        scannerThread2 = New Thread(AddressOf scannerth2)
        scannerThread2.IsBackground = True
        ' Priority is changed only when the scanpriort setting is on. A scanprior value matching
        ' none of the five constants also leaves both threads at the default priority.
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
        ' starttimer runs synchronously on the UI thread before the scanner threads start.
        Me.Invoke(New MethodInvoker(AddressOf starttimer))
        Try
            scannerThread1.Start()
            scannerThread2.Start()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Only brings the home tab forward and sets pressedback. The scan threads are not touched.
    ''' </summary>
    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click
        pressedback = True
        hometab.BringToFront()
    End Sub
    ''' <summary>
    ''' This method works on controls, so it must run on the UI thread, as it does from Button10.
    ''' Each thread is stopped in its own Try. A thread that is Nothing or not alive throws or is
    ''' skipped, and the other threads are still stopped.
    ''' </summary>
    Private Sub cancelscan()
        Try
            Button6.Text = runascan
            Button14.Enabled = False
            Button10.Enabled = False
            Timer1.Stop()
            ' The threat count shown is the number of rows in ListView1 at the time of cancelling.
            threats.Text = ListView1.Items.Count
            ProgressBar2.Value = 0
            Button6.Image = My.Resources.appbar_magnify
            scannerlist.Clear()
            bytes = Nothing
            watch.Stop()
            watch.Reset()
            TextBox1.SelectionStart = 0
            dirdb.Clear()
            ' The log is saved only if every reset step above succeeded. An exception earlier in
            ' this Try skips savelog.
            If My.Settings.scanlog = True Then
                savelog()
            End If
        Catch ex As Exception
        End Try
        Try
            If scannerThread1.IsAlive = True Then
                ' A paused scan's thread is resumed first: Abort throws on a suspended thread.
                If (scannerThread1.ThreadState And (Threading.ThreadState.Suspended Or Threading.ThreadState.SuspendRequested)) <> 0 Then scannerThread1.Resume()
                scannerThread1.Abort()
            End If
        Catch ex As Exception
        End Try
        Try
            If scannerThread2.IsAlive = True Then
                If (scannerThread2.ThreadState And (Threading.ThreadState.Suspended Or Threading.ThreadState.SuspendRequested)) <> 0 Then scannerThread2.Resume()
                scannerThread2.Abort()
            End If
        Catch ex As Exception
        End Try
        Try
            ' The full, custom and quick threads are also aborted, so cancelling stops any scan
            ' that is still building its list, not just the two scanner threads.
            If full.IsAlive = True Then
                full.Abort()
            End If
        Catch ex As Exception
        End Try
        Try
            If custom.IsAlive = True Then
                custom.Abort()
            End If
        Catch ex As Exception
        End Try
        Try
            If quick.IsAlive = True Then
                quick.Abort()
            End If
        Catch ex As Exception
        End Try
    End Sub
    Private Sub Button15_Click(sender As Object, e As EventArgs) Handles Button15.Click
        ListView1.Columns(0).Text = path1
        ListView1.Columns(1).Text = tname
        threatstab.BringToFront()
    End Sub

    Private Sub Button14_Click(sender As Object, e As EventArgs) Handles Button14.Click
        ' The pause state is read from the button text. Comparing it with pause decides whether
        ' this click suspends or resumes the scan.
        If Button14.Text = pause Then
            Try
                Button14.Text = resumescan
                scannerThread1.Suspend()
                scannerThread2.Suspend()
                ' Timer1 and watch are stopped with the threads, so the elapsed time does not
                ' count the paused period.
                Timer1.Stop()
                watch.Stop()
            Catch ex As Exception
            End Try
        Else
            Try
                Button14.Text = pause
                scannerThread1.Resume()
                scannerThread2.Resume()
                Timer1.Start()
                watch.Start()
            Catch ex As Exception
            End Try
        End If
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        ' Clearing isscanning after cancelscan lets Timer6 pick up the next request. Setting
        ' Button14 back to pause means the next scan starts out not paused, and cancelscan has
        ' already resumed any suspended thread.
        If isscanning = True Then
            cancelscan()
            isscanning = False
            Button14.Text = pause
        End If
    End Sub
End Class
