' Shows an alert for the file path held in Label1, holds its processes suspended until the user
' decides, then quarantines, deletes, allows or whitelists that file. On load, the form closes at
' once if the path is empty or the file is missing. Otherwise it slides up at the bottom-right of
' the primary screen, suspends every process whose main module is that file, and applies text and
' control positions from the language file. Button2 terminates the matching processes, then
' quarantines and deletes the file, falling back to deletef. Button1 and Button3 resume the
' suspended processes instead, and Button3 can first add the path to the local whitelist. Each of
' these exits and the early exits in Load set Form1.rtpalert to False before closing.
Imports System.Runtime.InteropServices
Imports System.ComponentModel
Imports ElneNor

Public Class askalert
    ''' <summary>
    ''' Access-right bit flags for OpenThread; only SUSPEND_RESUME is requested, the right
    ''' SuspendThread and ResumeThread need.
    ''' </summary>
    Public Enum ThreadAccess As Integer
        TERMINATE = &H1
        SUSPEND_RESUME = &H2
        GET_CONTEXT = &H8
        SET_CONTEXT = &H10
        SET_INFORMATION = &H20
        QUERY_INFORMATION = &H40
        SET_THREAD_TOKEN = &H80
        IMPERSONATE = &H100
        DIRECT_IMPERSONATION = &H200
    End Enum


    ''' <summary>
    ''' Starts at the working-area height so the form begins just below the visible area;
    ''' Timer1_Tick lowers it by 4 per tick.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height

    ''' <summary>
    ''' Drag state shared by the three FormMenu mouse handlers; mousex and mousey keep the cursor's
    ''' offset from the form's corner so it does not jump. Example: cursor X 500 with Left 420 gives
    ''' mousex 80, and moving the cursor to 600 sets Left to 520.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    ''' <summary>
    ''' Third field of each quarantine record; load_lng replaces it when the language file has a
    ''' "malware=" line.
    ''' </summary>
    Dim malware As String = "Malware"
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT = 4

    Declare Unicode Function MoveFileEx Lib "kernel32" Alias "MoveFileExW" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Integer) As Integer

    Public Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInt32) As IntPtr

    Public Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInt32

    Public Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInt32

    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean

    ''' <summary>
    ''' Used by killps with exit status 0; its returned status is not checked.
    ''' </summary>
    <DllImport("ntdll.dll")> Public Shared Function ZwTerminateProcess(<[In], [Optional]> ProcessHandle As IntPtr, <[In]> ExitStatus As Integer) As Integer
    End Function

    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag = True Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Opens each thread with suspend/resume rights only, suspends it and closes the handle;
    ''' threads that cannot be opened are skipped. Suspension is counted per thread, so the thread
    ''' runs again only after a matching ResumeProcess call.
    ''' </summary>
    Private Sub SuspendProcess(process As Process)

        For Each t As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, t.Id)

            If pOpenThread <> IntPtr.Zero Then
                SuspendThread(pOpenThread)
                CloseHandle(pOpenThread)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Lowers each thread's suspend count by one, so a thread suspended twice stays suspended after
    ''' one call.
    ''' </summary>
    Private Sub ResumeProcess(process As Process)

        For Each t As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, t.Id)

            If pOpenThread <> IntPtr.Zero Then
                ResumeThread(pOpenThread)
                CloseHandle(pOpenThread)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Each tick raises the form 4 pixels with its right edge pinned, and stops once its bottom is
    ''' inside the working area. Example: working height 1040 and form height 200 stop it at y 840,
    ''' after 50 ticks. The sound plays only when fgsound is set and the file still exists.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        If Not y > Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            If My.Settings.fgsound Then
                If IO.File.Exists(Label1.Text) Then
                    My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                End If
            End If
            Timer1.Stop()
        End If
    End Sub

    Friend Shared Function getfilenameonly(ByVal fullpath As String) As String
        Return IO.Path.GetFileName(fullpath)
    End Function

    ''' <summary>
    ''' Matches on the first module's path, ignoring case; a Win32Exception marks the process "n/a"
    ''' and skips it. Other exceptions leave killps, and the Try in Button2_Click ends the scan
    ''' there.
    ''' </summary>
    Private Sub killps()
        Dim GetProcesses() As Process
        GetProcesses = System.Diagnostics.Process.GetProcesses
        Dim process As Process
        Dim path As String
        For Each process In GetProcesses
            Try
                path = process.Modules(0).FileName
            Catch ex As Win32Exception
                path = "n/a"
            End Try


            If path <> "n/a" Then
                If String.Compare(path, Label1.Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    Try
                        ZwTerminateProcess(process.Handle, 0)
                    Catch ex As Exception

                    End Try
                    ' Every process whose path matches, compared case-insensitively, is terminated.
                End If
            End If

        Next
    End Sub

    ''' <summary>
    ''' Order matters: the path leaves rtpdb first, matching processes are killed so the file is
    ''' released, and 500 ms pass before copying. Any failure in copying, recording or deleting goes
    ''' to deletef.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form1.rtpdb.Remove(Label1.Text)
        Try
            killps()
        Catch ex As Exception

        End Try
        Threading.Thread.Sleep(500)
        Try
            If IO.File.Exists(Label1.Text) Then
                'move file to quarantine folder
                Dim backupName As String = Application.StartupPath & "\quarantine\" & getfilenameonly(Label1.Text) & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & "-" & DateTime.Now.ToString("HH-mm-ss-fff") & ".infected"
                IO.File.Copy(Label1.Text, backupName)

                ' Record format is original path|quarantine copy|malware text. Because the copy
                ' and record come before the delete, a failed delete leaves both in place while
                ' deletef retries.
                Dim dbdata As String = Label1.Text & "|" & backupName & "|" & malware
                Using newitem As New IO.StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                    newitem.WriteLine(dbdata)
                End Using
                IO.File.Delete(Label1.Text)
                Form1.rtpalert = False
                Close()
            Else
                Form1.rtpalert = False
                Me.Close()
            End If
        Catch ex As Exception
            deletef()
        End Try
    End Sub
    ''' <summary>
    ''' Tries a plain delete; if that throws, it schedules deletion at restart and closes the form
    ''' either way.
    ''' </summary>
    Private Sub deletef()
        Try
            If IO.File.Exists(Label1.Text) Then
                IO.File.Delete(Label1.Text)
            End If
        Catch ex As Exception
            If IO.File.Exists(Label1.Text) Then
                ' A null destination with the delay flag schedules deletion at the next restart.
                ' The path goes back into rtpdb, and the reboot prompt is shown once it is scheduled.
                Dim scheduled As Integer = MoveFileEx(Label1.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                Form1.rtpdb.Add(Label1.Text)
                If scheduled <> 0 Then rebootneed.Show()
            End If
        End Try
        Form1.rtpalert = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Lets the file run: matching processes are resumed and the file is left where it is. The
    ''' match is an exact, case-sensitive string comparison, unlike killps.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try

            Dim GetProcesses() As Process = Process.GetProcesses
            For Each process As Process In GetProcesses
                ' A process whose module cannot be read is skipped, and the loop goes on.
                Try
                    If process.MainModule.FileName = Label1.Text Then
                        ResumeProcess(process)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try

        Form1.rtpalert = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' With CheckBox1 checked, the path is added to Form1.localwhitelist and appended to
    ''' localwhitelist.xdb before resuming; unchecked, this acts like Button1.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If CheckBox1.Checked = True Then
            Form1.localwhitelist.Add(Label1.Text)
            Dim newitem As New IO.StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
            newitem.WriteLine(Label1.Text)
            newitem.Close()
        End If
        Try
            For Each process As Process In Process.GetProcesses
                Try
                    If process.MainModule.FileName = Label1.Text Then
                        ResumeProcess(process)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try

        Form1.rtpalert = False
        Me.Close()
    End Sub


    ''' <summary>
    ''' Reads the language file named by My.Settings.lang. scount marks lines under a header
    ''' containing the form name and sets control text; shcount marks the "[&lt;form
    ''' name&gt;_placement]" section and sets control positions. Any malformed line throws to the
    ''' outer Try, which drops all lines after it.
    ''' </summary>
    Private Sub load_lng()
        Dim scount As String = Nothing
        Dim shcount As String = Nothing
        Dim sr As New IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim str As String = sr.ReadToEnd
        sr.Close()

        Try
            ' Each line is trimmed, and literal "\n" sequences become real line breaks before it
            ' is used as text.
            For Each word As String In str.Split(vbNewLine)
                word = word.Trim
                word = word.Replace("\n", vbNewLine)
                If Not word.Length = 0 Then
                    If Not scount = 1 Then
                        If word.Contains("[") Then
                            If word.ToLower.Contains(Me.Name.ToLower) Then
                                scount = 1
                            Else
                                scount = 0
                            End If
                        Else
                            scount = 0
                        End If
                    End If
                    If Not shcount = 1 Then
                        If word.Contains("[") Then
                            If word.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                shcount = 1
                                scount = 0
                            Else
                                shcount = 0
                            End If
                        Else
                            shcount = 0
                        End If
                    End If
                    ' These checks repeat the ones above for every header line, so each header
                    ' re-decides both flags. A placement header ends with scount 0 and shcount 1,
                    ' and a header for another form clears both.
                    If word.Contains("[") Then
                        If word.ToLower.Contains(Me.Name.ToLower) Then
                            scount = 1
                        Else
                            scount = 0
                        End If
                    End If
                    If word.Contains("[") Then
                        If word.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            shcount = 1
                            scount = 0
                        Else
                            shcount = 0
                        End If
                    End If
                    If shcount = 1 Then
                        If Not word.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            ' Placement lines have the form Name=X,Y; a control is moved only when
                            ' exactly one control with that name is found.
                            Dim splt() As String = word.Split("=")
                            Dim elements() As Control = Me.Controls.Find(splt(0), True)
                            Dim cord() As String = splt(1).Split(",")
                            If elements.Count = 1 Then
                                elements(0).Location = New Drawing.Point(CInt(cord(0)), CInt(cord(1)))
                            End If
                        End If
                    End If
                    If scount = 1 Then
                        ' Text lines have the form Name=Text; Label5 also sets the window title,
                        ' and "malware" sets the record text.
                        Dim splt() As String = word.Split("=")
                        Dim elements() As Control = Me.Controls.Find(splt(0), True)
                        If elements.Count = 1 Then
                            elements(0).Text = splt(1)
                        End If
                        If splt(0) = "Label5" Then
                            Me.Text = splt(1)
                        Else
                            If splt(0) = "malware" Then
                                malware = splt(1)
                            End If
                        End If

                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Label1 must already hold the path, since every check and action reads it.
    ''' </summary>
    Sub askalert_Load() Handles MyBase.Load
        TextBox1.Text = Label1.Text
        If Label1.Text = "" Then
            Form1.rtpalert = False
            Me.Close()
            Exit Sub
        Else
            Try
                If Not IO.File.Exists(Label1.Text) Then
                    Form1.rtpalert = False
                    Me.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                Form1.rtpalert = False
                Me.Close()
                Exit Sub
            End Try
        End If
        ' Places the form just below the working area at the right edge, matching y's starting
        ' value, so Timer1 slides it up from there.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Dim tooltip1 As New ToolTip()
        tooltip1.SetToolTip(Me.TextBox1, TextBox1.Text)


        Try
            For Each process As Process In Process.GetProcesses
                Try
                    If process.MainModule.FileName = Label1.Text Then
                        SuspendProcess(process)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try
        Try
            ' A missing or unreadable language file is swallowed, leaving the designer text.
            load_lng()
        Catch ex As Exception

        End Try
    End Sub

End Class
