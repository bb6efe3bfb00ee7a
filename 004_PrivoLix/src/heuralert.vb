' Pops up a bottom-right alert for the file path held in Label1 and suspends the threads of each
' running process whose main module is that file while the user decides. On load it closes at once
' if the path is empty or missing, or if Label2 reads "Unknown" or is shorter than three
' characters. Otherwise Timer1 slides the form into view and load_lng applies translated texts and
' control positions. Button2 kills the matching processes and quarantines the file, falling back
' to deletef; Button1 resumes the processes, and Button3 does the same after optionally
' whitelisting the path. Each close path in this class first sets Form1.rtpalert to False.
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.ComponentModel
Imports System.Threading

Public Class heuralert

    ''' <summary>
    ''' Current top edge of the form during the slide-in; it starts at the working-area height, just
    ''' below the visible area, and Timer1_Tick lowers it.
    ''' </summary>
    Private y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' True only between MouseDown and MouseUp on FormMenu, so moving the mouse without a button
    ''' held does not move the form.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Enum ThreadAccess As Integer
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
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT As Int32 = &H4
    Declare Unicode Function MoveFileEx Lib "kernel32" Alias "MoveFileExW" (ByVal lpExistingFileName As String, _
    ByVal lpNewFileName As String, _
    ByVal dwFlags As Int32) As Int32

    Public Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInteger) As IntPtr

    Public Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger

    Public Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger

    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean

    <DllImport("ntdll.dll")> _
    Public Shared Function ZwTerminateProcess(<[In](), [Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Integer) As Integer
    End Function

    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's offset from the form's top-left corner so MouseMove can keep that
        ' offset and the form does not jump to the cursor.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag = True Then
            Top = Windows.Forms.Cursor.Position.Y - mousey
            Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Opens each thread with suspend/resume access and suspends it; threads that cannot be opened
    ''' (handle zero) are skipped, and each opened handle is closed straight away.
    ''' </summary>
    Private Sub SuspendProcess(process As Process)
        For Each pT As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CUInt(pT.Id))
            If pOpenThread = IntPtr.Zero Then
                Continue For
            End If
            SuspendThread(pOpenThread)
            CloseHandle(pOpenThread)
        Next
    End Sub
    ''' <summary>
    ''' Mirror of SuspendProcess; each ResumeThread call undoes one SuspendThread call on the same
    ''' thread.
    ''' </summary>
    Private Sub ResumeProcess(process As Process)
        For Each pT As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CUInt(pT.Id))
            If pOpenThread = IntPtr.Zero Then
                Continue For
            End If
            ResumeThread(pOpenThread)
            CloseHandle(pOpenThread)
        Next
    End Sub

    ''' <summary>
    ''' Moves the form up 4 pixels per tick along the right edge. With a working-area height of 1040
    ''' and a form height of 200, it stops once y reaches 840, after 50 ticks, when the form sits
    ''' fully visible in the bottom-right corner.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        If Not y > Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            ' The sound plays once, when the slide ends, and only if the fgsound setting is on and
            ' the file still exists.
            If My.Settings.fgsound = True Then
                If File.Exists(Label1.Text) Then
                    My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                End If
            End If
            Timer1.Stop()
        End If
    End Sub


    Private Function getfilenameonly(fullpath As String) As String
        Return Path.GetFileName(fullpath)
    End Function

    ''' <summary>
    ''' Stops every process whose first module path matches Label1, ignoring case.
    ''' Processes whose modules cannot be read are skipped. Other exceptions leave this method, and
    ''' the caller ignores them.
    ''' </summary>
    Private Sub killps()
        ' Modules(0) is read inside a Try because it throws Win32Exception for processes whose
        ' modules cannot be read; the "n/a" marker then skips them.
        For Each p As Process In Process.GetProcesses()
            Dim path As String

            Try
                path = p.Modules(0).FileName
            Catch exception As Win32Exception
                path = "n/a"
            End Try
            If Not path = "n/a" Then
                If String.Compare(path, Label1.Text, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    Try
                        ' p.Handle or the call itself can throw for a process that cannot be
                        ' opened; that process is left running and the loop goes on.
                        ZwTerminateProcess(p.Handle, 0)
                    Catch ex As Exception
                    End Try
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Quarantine order: stop the process, copy the file, append a log line, delete the file. If
    ''' any step throws, deletef deletes the file without keeping a copy.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If CheckBox1.Checked = True Then
            ' With CheckBox1 ticked, the path is taken out of Form1.rtpdb before the file is
            ' handled.
            Form1.rtpdb.Remove(Label1.Text)
        End If

        Try
            killps()
        Catch ex As Exception

        End Try
        ' Waits half a second after the terminate calls before touching the file.
        Thread.Sleep(500)
        Try

            If File.Exists(Label1.Text) Then
                ' A 24-hour time with milliseconds, so that copies of two files of one name get
                ' two names.
                Dim newpath As String = Application.StartupPath & "\quarantine\" & getfilenameonly(Label1.Text) & "." & Date.Now.Day & "-" & Date.Now.Month & "-" & Date.Now.Year & "-" & Date.Now.ToString("HH-mm-ss-fff") & ".infected"
                File.Copy(Label1.Text, newpath)

                ' Log record: original path, quarantine path and Label2 text separated by "|",
                ' appended as one line to quarantinedata.xdb.
                Dim write As String = Label1.Text & "|" & newpath & "|" & Label2.Text
                Using sWrite As New StreamWriter(Application.StartupPath & "\quarantinedata.xdb", True)
                    sWrite.WriteLine(write)
                End Using
                ' The original is deleted only after the copy and the log line are written, so a
                ' failure before this point leaves it in place for deletef.
                File.Delete(Label1.Text)
                Form1.rtpalert = False
                Me.Close()
            Else
                Form1.rtpalert = False
                Me.Close()
            End If
        Catch ex As Exception
            deletef()
        End Try
       
    End Sub
    ''' <summary>
    ''' If the delete fails and the file is still there, the path is handed to MoveFileEx with no
    ''' target and the delay-until-reboot flag, so Windows deletes it at the next start. The path is
    ''' also added to rtpdb, and the reboot prompt is shown once the deletion is scheduled.
    ''' </summary>
    Private Sub deletef()
        Try
            If File.Exists(Label1.Text) Then
                File.Delete(Label1.Text)
            End If
        Catch ex As Exception
            If File.Exists(Label1.Text) Then
                Dim scheduled As Int32 = MoveFileEx(Label1.Text, Nothing, MOVEFILE_DELAY_UNTIL_REBOOT)
                Form1.rtpdb.Add(Label1.Text)
                If scheduled <> 0 Then rebootneed.Show()
            End If
        End Try
        ' Runs whether the delete succeeded, was scheduled or failed outright, so the alert always
        ' closes here.
        Form1.rtpalert = False
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            ' Undoes the suspension from load. A process whose MainModule cannot be read throws
            ' inside the inner Try and is skipped without stopping the loop.
            For Each p As Process In Process.GetProcesses()
                Try
                    If p.MainModule.FileName = Label1.Text Then
                        ResumeProcess(p)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try
        Form1.rtpalert = False
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' With CheckBox1 ticked, the path goes both into the in-memory Form1.localwhitelist and
        ' onto a new line of localwhitelist.xdb before the processes are resumed.
        If CheckBox1.Checked = True Then
            Form1.localwhitelist.Add(Label1.Text)
            Dim newitem As String = Label1.Text
            Dim Write As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
            Write.WriteLine(newitem)
            Write.Close()
        End If
        Try
            For Each p As Process In Process.GetProcesses()
                Try
                    If p.MainModule.FileName = Label1.Text Then
                        ResumeProcess(p)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try
        Form1.rtpalert = False
        Me.Close()
    End Sub

    Private Sub load_lng()
        ' Reads the whole language file named by the lang setting; a missing file throws here,
        ' outside the Try, and heuralert_Load ignores it.
        Dim sr As StreamReader = New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim sLang As String = sr.ReadToEnd()
        sr.Close()
        Dim sFirst As String
        Dim sSec As String
        Try
            ' CChar keeps only the first character of vbCrLf, so lines are split on carriage
            ' return; Trim then removes the leftover line feed. A literal \n inside a value
            ' becomes a real line break.
            For Each line As String In sLang.Split(CChar(vbCrLf))
                line = line.Trim().Replace("\n", vbCrLf)
                If line.Length = 0 Then
                    Continue For
                End If
                If sFirst <> 1 Then
                    If line.Contains("[") Then
                        If line.ToLower().Contains(Name.ToLower()) Then
                            sFirst = 1
                        Else
                            sFirst = 0
                        End If
                    Else
                        sFirst = 0
                    End If
                End If
                If sSec <> 1 Then
                    If line.Contains("[") Then
                        If line.ToLower() = "[" & Name.ToLower() & "_placement]" Then
                            sSec = 1
                            sFirst = 0
                        Else
                            sSec = 0
                        End If
                    Else
                        sSec = 0
                    End If
                End If

                ' A header line (any line with "[") picks the section for the lines after it: a
                ' header containing the form's Name switches to text mode, and the exact header
                ' "[<name>_placement]" switches to placement mode and turns text mode off, since
                ' that header also contains the name.
                If line.Contains("[") Then
                    If line.ToLower().Contains(Name.ToLower()) Then
                        sFirst = 1
                    Else
                        sFirst = 0
                    End If
                End If

                If line.Contains("[") Then
                    If line.ToLower() = "[" & Name.ToLower() & "_placement]" Then
                        sSec = 1
                        sFirst = 0
                    Else
                        sSec = 0
                    End If
                End If

                ' Placement lines have the form ControlName=x,y; a control found once anywhere on
                ' the form is moved there. A missing "=" or a non-numeric coordinate throws, and
                ' the outer Catch ends all further processing.
                If sSec = 1 Then
                    If Not line.ToLower() = "[" & Name.ToLower() & "_placement]" Then
                        Dim sPlace() As String = line.Split(CChar("="))
                        Dim c() As Control = Controls.Find(sPlace(0), True)
                        Dim cPlace() As String = sPlace(1).Split(CChar(","))
                        If c.Count = 1 Then
                            c(0).Location = New Point(CInt(cPlace(0)), CInt(cPlace(1)))
                        End If
                    End If
                End If

                ' Text lines have the form ControlName=text. Controls that match no name, or more
                ' than one, are left unchanged, and the key Label5 also sets the window caption.
                If sFirst = 1 Then
                    Dim s() As String = line.Split(CChar("="))
                    Dim c() As Control = Controls.Find(s(0), True)
                    If c.Count = 1 Then
                        c(0).Text = s(1)
                    End If
                    If s(0) = "Label5" Then
                        Text = s(1)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Each check below closes the form and clears Form1.rtpalert before anything is shown or
    ''' suspended, so a rejected alert leaves no suspended process behind.
    ''' </summary>
    Public Sub heuralert_Load() Handles MyBase.Load
        If Label1.Text = "" Then
            Form1.rtpalert = False
            Me.Close()
            Exit Sub
        End If
        Try
            If Not File.Exists(Label1.Text) Then
                Form1.rtpalert = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Form1.rtpalert = False
            Me.Close()
            Exit Sub
        End Try
        If Label2.Text = "Unknown" Then
            Form1.rtpalert = False
            Me.Close()
            Exit Sub
        End If
        If Label2.Text.Length < 3 Then
            Form1.rtpalert = False
            Me.Close()
            Exit Sub
        End If
        

        ' The form starts against the right edge with its top at the working-area bottom, hidden
        ' below it, and Timer1 then slides it up.
        Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        TextBox1.Text = Label1.Text
        Dim t As New ToolTip
        ' The tooltip shows the full path, which may be wider than TextBox1.
        t.SetToolTip(Me.TextBox1, TextBox1.Text)
        Try
            ' Suspends each process started from the flagged file. Button1 and Button3 resume them
            ' later; Button2 terminates them instead.
            For Each p As Process In Process.GetProcesses()
                Try
                    If p.MainModule.FileName = Label1.Text Then
                        SuspendProcess(p)
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

        End Try

        Try
            load_lng()
        Catch ex As Exception

        End Try
        


    End Sub
End Class
