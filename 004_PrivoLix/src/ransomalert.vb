' Shows a pop-up alert that slides up into the bottom-right corner of the screen and then closes
' itself after a countdown. It lets the user either resume the processes whose IDs are held in
' Form1.rproc, or end them and restore vaulted files. The timers run in order: the load handler
' starts Timer1 for the slide-in, and Timer1 hands over to Timer2 for the countdown. Both buttons
' clear Form1.rproc, so each alert acts on a given set of IDs only once. The control texts and
' positions come from a language file that is read when the form loads.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Runtime.InteropServices
Public Class ransomalert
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

    ''' <summary>
    ''' Each thread is opened with only the suspend/resume right, which is all that SuspendThread
    ''' and ResumeThread need.
    ''' </summary>
    Public Declare Function OpenThread Lib "kernel32.dll" (ByVal dwDesiredAccess As ThreadAccess, ByVal bInheritHandle As Boolean, ByVal dwThreadId As UInteger) As IntPtr

    Public Declare Function SuspendThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger

    Public Declare Function ResumeThread Lib "kernel32.dll" (ByVal hThread As IntPtr) As UInteger

    Public Declare Function CloseHandle Lib "kernel32.dll" (ByVal hHandle As IntPtr) As Boolean

    <DllImport("ntdll.dll")>
    Public Shared Function ZwTerminateProcess(
                                              <[In], [Optional]> ByVal ProcessHandle As IntPtr, <[In]> ByVal ExitStatus As Integer) As Integer
    End Function
    ''' <summary>
    ''' Starts at the working-area height, so the form begins just below the visible bottom edge.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' This is a String holding a number, and Timer2 counts it down with implicit conversion.
    ''' </summary>
    Dim ticksleft As String = 20
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    ''' <summary>
    ''' Stores the cursor's offset from the form's top-left corner, so the form keeps the same grip
    ''' point while it is dragged.
    ''' </summary>
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        mousex = Cursor.Position.X - Me.Left
        mousey = Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = Cursor.Position.Y - mousey
            Me.Left = Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    ''' <summary>
    ''' Threads that cannot be opened are skipped without error, and each handle that was opened is
    ''' closed after use.
    ''' </summary>
    Private Sub SuspendProcess(process As Process)
        For Each pt As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = ransomalert.OpenThread(ransomalert.ThreadAccess.SUSPEND_RESUME, False, CType(pt.Id, UInteger))
            If pOpenThread <> IntPtr.Zero Then
                ransomalert.SuspendThread(pOpenThread)
                ransomalert.CloseHandle(pOpenThread)
            End If
        Next
    End Sub

    Private Sub ResumeProcess(process As Process)
        For Each pt As ProcessThread In process.Threads
            Dim pOpenThread As IntPtr = ransomalert.OpenThread(ransomalert.ThreadAccess.SUSPEND_RESUME, False, CType(pt.Id, UInteger))
            If pOpenThread <> IntPtr.Zero Then
                ' ResumeThread only lowers the thread's suspend count, so a thread that was
                ' suspended twice stays stopped after one pass.
                ransomalert.ResumeThread(pOpenThread)
                ransomalert.CloseHandle(pOpenThread)
            End If
        Next
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Uses the same resume-and-close path as Button3.
        Button3.PerformClick()
    End Sub

    Private Sub load_lng()
        Dim infile As New IO.StreamReader(Application.StartupPath + "\language\" + My.Settings.lang + ".lng")
        Dim insettings As String = infile.ReadToEnd
        infile.Close()
        Dim line As String
        Try
            ' Split turns vbNewLine into its first character (the carriage return), and Trim then
            ' removes the line feed that is left over. A literal \n in the file becomes a real
            ' line break.
            For Each line In insettings.Split(vbNewLine)
                line = line.Trim.Replace("\n", vbNewLine)
                If line.Length <> 0 Then
                    Dim objects() As String
                    Dim items() As String
                    Dim subitems() As String
                    Dim matches() As Control
                    Dim found() As Control
                    Dim signature As String
                    Dim replacer As String
                    ' VB keeps these loop-body locals across iterations, so the current section
                    ' mode carries from a header to the lines below it.
                    If (Not signature = 1) = True Then
                        If line.Contains("[") = True Then
                            If line.ToLower.Contains(Name.ToLower) = True Then
                                signature = 1
                            Else : signature = 0
                            End If
                        Else : signature = 0
                        End If
                    End If
                    If (Not replacer = 1) = True Then
                        If line.Contains("[") = True Then
                            ' The placement header also contains the form name, so it first turns
                            ' signature on; setting replacer here turns signature back off.
                            If line.ToLower = "[" + Name.ToLower + "_placement]" = True Then
                                replacer = 1 : signature = 0
                            Else : replacer = 0
                            End If
                        Else : replacer = 0
                        End If
                    End If
                    If line.Contains("[") = True Then
                        If line.ToLower.Contains(Name.ToLower) = True Then
                            signature = 1
                        Else : signature = 0
                        End If
                    End If
                    If line.Contains("[") = True Then
                        If line.ToLower = "[" + Name.ToLower + "_placement]" = True Then
                            replacer = 1 : signature = 0
                        Else : replacer = 0
                        End If
                    End If
                    If replacer = 1 Then
                        If Not line.ToLower = "[" + Name.ToLower + "_placement]" Then
                            ' A placement line reads Control=x,y. For example, Button2=10,40 moves
                            ' Button2 to the point (10,40).
                            objects = line.Split("=")
                            matches = Controls.Find(objects(0), True)
                            subitems = objects(1).Split(",")
                            If matches.Count = 1 Then
                                matches(0).Location = New Point(CInt(subitems(0)), CInt(subitems(1)))
                            End If
                        End If
                    End If
                    If signature = 1 Then
                        ' A text line reads Control=Text, and the Label5 entry also becomes the
                        ' window caption.
                        items = line.Split("=")
                        found = Controls.Find(items(0), True)
                        If found.Count = 1 Then
                            found(0).Text = items(1)
                        End If
                        If items(0) = "Label5" Then Text = items(1)
                    End If
                End If
            Next line
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ransomalert_Load() Handles MyBase.Load
        ' Places the form against the right edge of the working area, just below it.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Try
            load_lng()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Moves up 4 pixels per tick. With a height of 1040 and a form height of 200, it stops at
        ' y=840 after 50 ticks.
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            Timer1.Stop()
            Timer2.Start()
        Else
            Return
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Resets to 20 before closing, so the counter restarts from its full value.
        ticksleft = ticksleft - 1
        If ticksleft = 0 Then
            ticksleft = 20
            Me.Close()
        Else
            Return
        End If
    End Sub

    ''' <summary>
    ''' Holds the lines of the vault list and is cleared before each read, so entries do not pile up
    ''' across clicks.
    ''' </summary>
    Dim fproc As New List(Of String)

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' A process that fails to resume (for example, one that has already exited) is skipped,
        ' and the loop carries on.
        On Error Resume Next
        For Each pid As Process In Process.GetProcesses()
            If Form1.rproc.Contains(pid.Id) Then
                ResumeProcess(pid)
            End If
        Next
        Form1.rproc.Clear()
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        On Error Resume Next
        For Each pid As Process In Process.GetProcesses()
            If Form1.rproc.Contains(pid.Id) Then
                ' Ends the process through the native call, with exit status 0.
                ZwTerminateProcess(pid.Handle, 0)
            End If
        Next
        ' Cleared so the next alert does not end these processes again.
        Form1.rproc.Clear()
        fproc.Clear()
        ' Each vault line is "original path,protected copy path". A copy is restored only when its
        ' original no longer exists. With no vault list (nothing vaulted), proc stays Nothing.
        Dim proc As New StreamReader(Application.StartupPath + "\vault.xdb")
        While proc IsNot Nothing AndAlso proc.Peek > -1
            fproc.Add(proc.ReadLine())
        End While
        proc.Close()
        For Each ply As String In fproc
            ' The protected copy's path starts at the comma before the vault folder: the original
            ' path may hold commas.
            Dim cut As Integer = ply.LastIndexOf("," + Application.StartupPath + "\vault\")
            ' The Substring(cut + 1) step drops the separating comma, so plz(1) begins at the
            ' vault folder path.
            Dim plz() As String = {ply.Substring(0, cut), ply.Substring(cut + 1)}
            If Not File.Exists(plz(0)) Then
                ' The protected copy carries a Deny FullControl rule for the current user, which
                ' is lifted only for the copy and then added back.
                Dim orig As FileSystemSecurity = IO.File.GetAccessControl(plz(1))
                orig.RemoveAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Deny))
                IO.File.SetAccessControl(plz(1), CType(orig, FileSecurity))
                ' Passing True lets the copy overwrite an existing file at the original path.
                System.IO.File.Copy(plz(1), plz(0), True)
                Dim origNew As FileSystemSecurity = IO.File.GetAccessControl(plz(1))
                origNew.AddAccessRule(New FileSystemAccessRule(Environment.UserName, FileSystemRights.FullControl, AccessControlType.Deny))
                IO.File.SetAccessControl(plz(1), CType(origNew, FileSecurity))
            End If
        Next
        Me.Close()
    End Sub
End Class
