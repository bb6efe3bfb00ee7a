Imports System
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' Shows a slide-in alert for a file that was flagged, and lets the user quarantine it, allow it
''' once, or whitelist it. The flagged file path is read from Label1 and the process id from Label2.
''' On load, the form pauses every thread of that process it can open, translates its texts from a
''' language file, and rises from the bottom-right corner of the screen on a timer. Each button acts
''' on the paused process: it either terminates it or resumes it. The block and whitelist buttons
''' also post the file's MD5 hash with a vote. Each button then clears Form1.startupalertb and
''' closes the form.
''' </summary>
Public Class suspalert
    ''' <summary>
    ''' Top edge of the form while it slides in. It starts at the working-area height, just below
    ''' the visible area, and Timer1_Tick lowers it.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    Dim drag As Boolean
    ''' <summary>
    ''' mousex and mousey hold the cursor's offset from the form's top-left corner, captured on
    ''' MouseDown. The form then keeps that offset while dragging.
    ''' </summary>
    Dim mousex As Integer
    Dim mousey As Integer
    ''' <summary>
    ''' Selects which behaviour text appears in Label4 on load. Callers set it before the form
    ''' loads. 1 is the default.
    ''' </summary>
    Public alerttype As Integer = 1
    ''' <summary>
    ''' Used only as the last resort in deletef. With a null new name and
    ''' MOVEFILE_DELAY_UNTIL_REBOOT, it asks Windows to delete the file at the next restart.
    ''' </summary>
    Public Declare Unicode Function MoveFileEx Lib "kernel32" Alias "MoveFileExW" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal dwFlags As Integer) As Integer
    Public Const MOVEFILE_DELAY_UNTIL_REBOOT = &H4
    ''' <summary>
    ''' These are the default Label4 texts. load_lng overwrites them when the language file has keys
    ''' with these same names.
    ''' </summary>
    Dim iscloudd As String = "Behavior: Cloud detection"
    Dim isntcloudd1 As String = "Behavior: Suspicious process"
    Dim isntcloudd2 As String = "Behavior: Suspicious script"
    Dim isntcloudd3 As String = "Behavior: Hidden file"
    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        'On Mouse Down load mouse position into screen
        drag = True
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            'On Mouse move add difference to the form for a uniform drag
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
    Public Enum ThreadAccess As Integer
        TERMINATE = (&H1)
        SUSPEND_RESUME = (&H2)
        GET_CONTEXT = (&H8)
        SET_CONTEXT = (&H10)
        SET_INFORMATION = (&H20)
        QUERY_INFORMATION = (&H40)
        SET_THREAD_TOKEN = (&H80)
        IMPERSONATE = (&H100)
        DIRECT_IMPERSONATION = (&H200)
    End Enum
    Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInteger) As IntPtr
    Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger
    Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger
    Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean
    <DllImport("ntdll.dll", EntryPoint:="ZwTerminateProcess")>
    Public Shared Function ZwTerminateProcess(<[In]()> <[Optional]()> ByVal ProcessHandle As IntPtr, <[In]()> ByVal ExitStatus As Int32) As Int32
    End Function
    ''' <summary>
    ''' Opens each thread of the process with suspend/resume rights and suspends it. Threads that
    ''' cannot be opened are skipped, so the process may be only partly paused. Each call raises a
    ''' thread's suspend count by one.
    ''' </summary>
    Private Sub SuspendProcess(ByVal targetProcess As Process)
        For Each thread As ProcessThread In targetProcess.Threads
            Dim threadHandle As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CType(thread.Id, UInteger))
            If threadHandle <> IntPtr.Zero Then
                SuspendThread(threadHandle)
                CloseHandle(threadHandle)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Mirrors SuspendProcess with one ResumeThread per openable thread. This lowers each suspend
    ''' count by one, so it undoes exactly one earlier SuspendProcess call.
    ''' </summary>
    Private Sub ResumeProcess(ByVal targetProcess As Process)
        For Each thread As ProcessThread In targetProcess.Threads
            Dim threadHandle As IntPtr = OpenThread(ThreadAccess.SUSPEND_RESUME, False, CType(thread.Id, UInteger))
            If threadHandle <> IntPtr.Zero Then
                ResumeThread(threadHandle)
                CloseHandle(threadHandle)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Moves the form up 4 pixels per tick, pinned to the right edge of the primary screen's
    ''' working area.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' The slide stops once the bottom edge reaches the working-area bottom. For example, with
        ' a working height of 1040 and a form height of 200, it stops when y reaches 840, after 50
        ' ticks.
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            If My.Settings.bgsound = True Then

                ' The alert sound plays only when the bgsound setting is on and the flagged file
                ' still exists at the moment the slide finishes.
                If File.Exists(Label1.Text) = True Then
                    My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                End If

            End If

            Timer1.Stop()
        End If
    End Sub

    Private Function getfilenameonly(ByVal fullpath As String) As String
        Return Path.GetFileName(fullpath)
    End Function
    ''' <summary>
    ''' Finds the process whose id matches Label2 and ends it through ZwTerminateProcess with exit
    ''' status 0. On Error Resume Next lets a failed conversion or a vanished process pass silently.
    ''' </summary>
    Private Sub killps()
        On Error Resume Next
        ' When Label2 holds "aa", no process lookup is done.
        If Label2.Text <> "aa" Then
            Dim p() As Process
            p = Process.GetProcesses
            For i = 0 To p.Length - 1
                ' Label2 is converted to a number before comparing, so non-numeric text raises an
                ' error here.
                If p(i).Id = CDbl(Label2.Text) Then
                    Dim iRetValue As Integer
                    iRetValue = ZwTerminateProcess(p(i).Handle, 0)
                    Exit For
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Block path. It kills the process, reports the file's hash as "block", then quarantines and
    ''' deletes the file. If quarantining throws, deletef takes over.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            killps()

        Catch ex As Exception

        End Try

        Try

            ' TextBox1 holds the same path as Label1, copied in suspalert_Load. The hash is read
            ' from that copy.
            Dim md5obj As New MD5CryptoServiceProvider()

            Dim stream As New FileStream(TextBox1.Text, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

            md5obj.ComputeHash(stream)

            Dim hash As Byte()
            hash = md5obj.Hash

            Dim sBuilder As New StringBuilder()
            ' Loop through each byte of the hashed data
            ' and format each one as a hexadecimal string.
            For Each hashByte As Byte In hash
                ' X2 pads each byte to two uppercase hex digits; for example, byte 10 becomes
                ' "0A". The 16-byte MD5 therefore always yields 32 characters.
                sBuilder.Append(String.Format("{0:X2}", hashByte))
            Next hashByte


            stream.Close()

            Dim wc As New System.Net.WebClient
            wc.Headers("content-type") = "application/x-www-form-urlencoded"
            wc.UseDefaultCredentials = False
            ' The hash and vote are sent as a form-encoded POST. The reply is not examined, and
            ' any network error is swallowed by the surrounding Catch.
            Dim result As String = wc.UploadString("http://votes.example/submitvote.php", "data=" & sBuilder.ToString & "&vote=block")

        Catch ex As Exception

        End Try
        ' Waits half a second after termination before touching the file.
        System.Threading.Thread.Sleep(500)
        Try


            If File.Exists(Label1.Text) = True Then


                ' The quarantine copy is named by appending the day, month and year (unpadded),
                ' then a zero-padded time down to milliseconds, then ".infected" to the original
                ' file name. This keeps repeated quarantines of the same name apart. The
                ' quarantine folder must already exist, or File.Copy throws and deletef runs
                ' instead.
                Dim nam As String = Application.StartupPath & "\quarantine\" & getfilenameonly(Label1.Text) & now.Day & "-" & now.Month & "-" & now.Year & "-" & now.ToString("HH-mm-ss-fff") & ".infected"
                File.Copy(Label1.Text, nam)

                ' Each quarantine record is one line: original path, quarantine copy path and a
                ' fixed label, separated by "|".
                Dim line As String = Label1.Text & "|" & nam & "|" & "Suspicious:NewThreat"
                ' Write the new line to the file


                Using w As New StreamWriter(Application.StartupPath & "\" & "quarantinedata.xdb", True)
                    w.WriteLine(line)
                    ' End Using closes the writer and underlying file.
                End Using

                ' The original is deleted only after the copy and the record are written. A
                ' failure here still leaves the copy and record in place before deletef retries
                ' the delete.
                File.Delete(Label1.Text)

                Form1.startupalertb = False
                Me.Close()

            Else
                Form1.startupalertb = False
                Me.Close()
            End If

        Catch exw As Exception
            ' Any failure in the quarantine steps falls back to plain deletion. That also closes
            ' the form.
            deletef()


        End Try

    End Sub


    ''' <summary>
    ''' Tries three ways to remove the file in turn: File.Delete, then Kill, then a delete scheduled
    ''' for the next reboot. Each is reached only if the one before it threw.
    ''' </summary>
    Private Sub deletef()
        Try

            If File.Exists(Label1.Text) = True Then
                File.Delete(Label1.Text)
            End If
        Catch ex As Exception

            Try
                If File.Exists(Label1.Text) Then
                    Kill(Label1.Text)
                End If
            Catch ex1 As Exception
                If File.Exists(Label1.Text) = True Then
                    ' rebootneed is shown only when the reboot-time delete was registered
                    ' successfully, meaning MoveFileEx returned nonzero.
                    If MoveFileEx(Label1.Text, vbNullString, MOVEFILE_DELAY_UNTIL_REBOOT) <> 0 Then rebootneed.Show()
                End If
            End Try


        End Try


        ' The form closes whatever the deletion outcome was.
        Form1.startupalertb = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Allow-once path. It resumes the paused process and closes, with no whitelist entry and no
    ''' vote.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try

            Dim p() As Process
            p = Process.GetProcesses

            For i = 0 To p.Length - 1
                If p(i).Id = CDbl(Label2.Text) Then


                    ResumeProcess(p(i))


                    Exit For
                End If
            Next i

        Catch ex As Exception

        End Try
        Form1.startupalertb = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Whitelist path. It adds the file to the in-memory list and to localwhitelist.xdb, votes
    ''' "safe", then resumes the process.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Form1.localwhitelist.Add(Label1.Text)

        ' This append sits outside any Try, so a write error here stops the handler before the
        ' vote, the resume and the close.
        Dim w As New StreamWriter(Application.StartupPath & "\" & "localwhitelist.xdb", True)
        w.WriteLine(Label1.Text)
        ' Close the writer and underlying file.
        w.Close()


        Try

            Dim md5obj As New MD5CryptoServiceProvider()

            Dim stream As New FileStream(TextBox1.Text, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

            md5obj.ComputeHash(stream)

            Dim hash As Byte()
            hash = md5obj.Hash

            Dim sBuilder As New StringBuilder()
            ' Loop through each byte of the hashed data
            ' and format each one as a hexadecimal string.
            For Each hashByte As Byte In hash
                sBuilder.Append(String.Format("{0:X2}", hashByte))
            Next hashByte


            stream.Close()

            Dim wc As New System.Net.WebClient
            wc.Headers("content-type") = "application/x-www-form-urlencoded"
            wc.UseDefaultCredentials = False
            Dim result As String = wc.UploadString("http://votes.example/submitvote.php", "data=" & sBuilder.ToString & "&vote=safe")

        Catch ex As Exception

        End Try

        Try
            Dim p() As Process
            p = Process.GetProcesses

            For i = 0 To p.Length - 1
                If p(i).Id = CDbl(Label2.Text) Then

                    ResumeProcess(p(i))

                    Exit For
                End If
            Next i

        Catch ex As Exception

        End Try

        Form1.startupalertb = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the language file named by My.Settings.lang. It applies text and position entries from
    ''' sections matching this form's name.
    ''' </summary>
    Private Sub load_lng()

        Dim lp1, lp2 As String
        ' The reader is opened before the Try, so a missing language file throws to the caller.
        ' suspalert_Load catches it, and the default texts remain.
        Dim reader As New IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim BigString As String = reader.ReadToEnd
        reader.Close()
        Dim eachLine() As String
        Try
            ' The split happens at the line breaks. Trim on the next line removes any whitespace
            ' left around each piece, and a literal "\n" becomes a real newline.
            eachLine = BigString.Split(vbCrLf)
            Dim line As String
            For Each line In eachLine
                line = line.Trim.Replace("\n", vbNewLine)
                If line.Length Then
                    ' Any header line containing "[" and this form's name switches on text mode
                    ' (lp1). Other header lines switch it off. Non-header lines keep the current
                    ' mode.
                    If lp1 <> 1 Then
                        If line.Contains("[") Then
                            If line.ToLower.Contains(Me.Name.ToLower) Then
                                lp1 = 1
                            Else
                                lp1 = 0
                            End If
                        Else
                            lp1 = 0
                        End If
                    End If
                    If lp2 <> 1 Then
                        If line.Contains("[") Then
                            ' Only the exact header "[suspalert_placement]", compared
                            ' case-insensitively, turns on position mode (lp2). It also turns text
                            ' mode off, even though that header contains the form name.
                            If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                lp2 = 1
                                lp1 = 0
                            Else
                                lp2 = 0
                            End If
                        Else
                            lp2 = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        If line.ToLower.Contains(Me.Name.ToLower) Then
                            lp1 = 1
                        Else
                            lp1 = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            lp2 = 1
                            lp1 = 0
                        Else
                            lp2 = 0
                        End If
                    End If
                    ' In position mode, a line such as "Button2=10,20" moves the control with that
                    ' name to (10, 20). Entries are applied only when exactly one control matches
                    ' the name.
                    If lp2 = 1 Then
                        If line.ToLower <> "[" & Me.Name.ToLower & "_placement]" Then
                            Dim variable() As String = line.Split("=")
                            Dim ctl As Control() = Me.Controls.Find(variable(0), True)
                            Dim coords() As String = variable(1).Split(",")
                            If ctl.Count = 1 Then ctl(0).Location = New Point(coords(0), coords(1))
                        End If
                    End If
                    ' In text mode, "Name=Text" sets that control's text. Label5 also sets the
                    ' window title, and the four iscloudd-style keys replace the Label4 choices. A
                    ' line without "=" throws, and the Catch then ends parsing for the rest of the
                    ' file.
                    If lp1 = 1 Then
                        Dim variable() As String = line.Split("=")
                        Dim ctl As Control() = Me.Controls.Find(variable(0), True)
                        If ctl.Count = 1 Then ctl(0).Text = variable(1)
                        If variable(0) = "Label5" Then Me.Text = variable(1)

                        If variable(0) = "iscloudd" Then iscloudd = variable(1)
                        If variable(0) = "isntcloudd1" Then isntcloudd1 = variable(1)
                        If variable(0) = "isntcloudd2" Then isntcloudd2 = variable(1)
                        If variable(0) = "isntcloudd3" Then isntcloudd3 = variable(1)


                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Validates the file path, pauses the process, starts the slide-in, translates the texts and
    ''' picks the Label4 message. It closes early when the path is empty, the file is missing, or
    ''' the existence check throws.
    ''' </summary>
    Private Sub suspalert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Label1.Text
        If Label1.Text = "" Then
            Form1.startupalertb = False
            Me.Close()
        Else
            Try
                If Not File.Exists(Label1.Text) Then
                    Form1.startupalertb = False
                    Me.Close()
                    Exit Sub
                End If
            Catch ex As Exception
                Form1.startupalertb = False
                Me.Close()
                Exit Sub
            End Try


            Try
                Dim processes() As Process = Process.GetProcesses

                For Each p As Process In processes
                    ' A non-numeric Label2 makes CDbl throw. The Catch below swallows it, so the
                    ' form still appears with nothing suspended.
                    If p.Id = CDbl(Label2.Text) Then
                        SuspendProcess(p)
                        Exit For
                    End If

                Next

            Catch ex As Exception

            End Try



            ' The form starts at the right edge with its top at the working-area bottom, fully
            ' below view, and Timer1 raises it from there.
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
            Timer1.Start()
            Dim toolTip1 As New ToolTip()

            ' Set up the ToolTip text for the object.
            toolTip1.SetToolTip(TextBox1, TextBox1.Text)


            Try
                load_lng()
            Catch ex As Exception


            End Try

            ' After load_lng, which translates these texts.
            If alerttype = 1 Then
                ' Values 1, 2 and 3 select the cloud, process and script texts. Any other value
                ' shows the hidden-file text.
                Label4.Text = iscloudd
            ElseIf alerttype = 2 Then
                Label4.Text = isntcloudd1
            ElseIf alerttype = 3 Then
                Label4.Text = isntcloudd2
            Else
                Label4.Text = isntcloudd3
            End If

        End If


    End Sub


End Class
