' Sets up the main form at startup: it hides the window when launched with "-boot", fills the
' language list, makes sure the working folders and data files exist, then loads saved state. Each
' setup step is wrapped in its own Try, so one failing step does not stop the later ones. The
' update setting picks the path. Either a background thread runs checkupdate, or the database
' routines run right here on the UI thread. The rest of the file lets the user drag the window by
' its header controls and draws a border around Panel22.
Imports System.IO
Imports System.Net
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim cmdargs() As String = Environment.GetCommandLineArgs
        ' Every argument is checked, including index 0, which is the executable path, so "-boot"
        ' can appear in any position.
        For i As Integer = 0 To cmdargs.Length - 1
            If cmdargs(i) = "-boot" Then
                ' A form can't be hidden in its own Load: it is hidden once it has been shown. A
                ' hidden window has no taskbar button, and changing ShowInTaskbar would recreate
                ' the window, which under Mono raises Load a second time.
                BeginInvoke(New MethodInvoker(AddressOf Hide))
            End If
        Next
        Try
            If Not Directory.Exists(Application.StartupPath & "\language") Then
                Directory.CreateDirectory(Application.StartupPath & "\language")
            End If
            Dim di As New IO.DirectoryInfo(Application.StartupPath & "\language")
            Dim aryFi As IO.FileInfo() = di.GetFiles("*.lng")
            Dim fi As IO.FileInfo
            For Each fi In aryFi
                ' The combo box shows the bare name, so "english.lng" appears as "english".
                ' GetFiles matches the pattern without regard to case, but Replace does, so
                ' "x.LNG" would keep its extension.
                ComboBox1.Items.Add(fi.Name.Replace(".lng", ""))
            Next
        Catch ex As Exception

        End Try

        Try
            If Not Directory.Exists(appData & "\privolix") Then
                Directory.CreateDirectory(appData & "\privolix")
            End If
        Catch ex As Exception

        End Try

        Try
            If Not Directory.Exists(Application.StartupPath & "\vault") Then
                Directory.CreateDirectory(Application.StartupPath & "\vault")
            End If
        Catch ex As Exception

        End Try

        Try
            If Not Directory.Exists(Application.StartupPath & "\logs") Then
                Directory.CreateDirectory(Application.StartupPath & "\logs")
            End If
        Catch ex As Exception

        End Try

        Try
            If Not Directory.Exists(Application.StartupPath & "\database") Then
                Directory.CreateDirectory(Application.StartupPath & "\database")
            End If
        Catch ex As Exception

        End Try

        Try
            If Not Directory.Exists(Application.StartupPath & "\quarantine") Then
                Directory.CreateDirectory(Application.StartupPath & "\quarantine")
            End If
        Catch ex As Exception

        End Try

        Try
            If Not File.Exists(Application.StartupPath & "\quarantinedata.xdb") Then
                ' File.Create returns an open stream, and closing it at once releases the handle
                ' so later code can open the empty file.
                File.Create(Application.StartupPath & "\quarantinedata.xdb").Close()
            End If
        Catch ex As Exception

        End Try

        Try
            If Not File.Exists(Application.StartupPath & "\rules.xdb") Then
                File.Create(Application.StartupPath & "\rules.xdb").Close()
            End If
        Catch ex As Exception

        End Try

        Try
            If Not File.Exists(Application.StartupPath & "\vault.xdb") Then
                File.Create(Application.StartupPath & "\vault.xdb").Close()
            End If
        Catch ex As Exception

        End Try

        Try
            ' The file is only written when absent, so an existing copy is never replaced. Once it
            ' has been written, it is marked hidden.
            If Not File.Exists(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\telvevikAR.doc") Then
                My.Computer.FileSystem.WriteAllBytes(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\telvevikAR.doc", My.Resources.TelvevikAR, False)
                File.SetAttributes(My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\telvevikAR.doc", FileAttributes.Hidden)
            End If
        Catch ex As Exception

        End Try

        Try
            loadwhitelist()
        Catch ex As Exception

        End Try
        Try
            loadsettings("load")
        Catch ex As Exception

        End Try

        ' With updates on, the database steps in the Else branch are not run here. The work moves
        ' to a background thread, which will not keep the process alive after the form closes.
        ' Button5's caption starts at updatingcap followed by "0/9".
        If My.Settings.update = True Then
            Button5.Text = updatingcap & "0/9"
            Button5.Width = 103
            Button5.Height = 70
            Button5.TextAlign = ContentAlignment.TopCenter
            Button11.Visible = True
            silent = "1"
            updatework = New System.Threading.Thread(AddressOf checkupdate)
            updatework.IsBackground = True
            updatework.Priority = ThreadPriority.AboveNormal
            updatework.Start()

        Else
            ' These run in this order on the UI thread. Only prepproc has its own Try, so an
            ' exception from loaddb or checkdb leaves Load before prepreg and netwload are
            ' reached.
            loaddb()
            checkdb()
            Try
                prepproc()
            Catch ex As Exception

            End Try
        End If

        ' This runs in both branches, so in the update case it can overlap with the update thread
        ' still running.
        Try
            prepreg()
        Catch ex As Exception

        End Try

        Try
            netwload()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        FormMenu.MouseDown, PictureBox1.MouseDown, Label1.MouseDown
        drag = True
        ' These store the cursor's offset from the form's top-left corner in screen coordinates.
        ' For example, with Left 100 and cursor X 150, mousex is 50. Moving the cursor to X 300
        ' then puts Left at 250, so the form moves without jumping under the cursor.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        FormMenu.MouseMove, PictureBox1.MouseMove, Label1.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _
        FormMenu.MouseUp, PictureBox1.MouseUp, Label1.MouseUp
        drag = False
    End Sub

    Private Sub Panel22_Paint(sender As Object, e As PaintEventArgs) Handles Panel22.Paint
        ' On each repaint, a one-pixel solid border in RGB(25,25,25) is drawn around the panel's
        ' client area.
        ControlPaint.DrawBorder(e.Graphics, Panel22.ClientRectangle, Color.FromArgb(25, 25, 25), ButtonBorderStyle.Solid)
    End Sub

End Class
