Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Home page status and tray icon from the three shields: all on is secure (green), all off is
    ''' unsecure (red), anything between is partial (orange).
    ''' </summary>
    Private Sub actioncentercheck()
        ' And does not short-circuit, so all three settings are read. Example: fileguard True,
        ' behguard False and netguard True match neither the all-on nor the all-off test, so the
        ' orange partial state is shown.
        If My.Settings.fileguard = True And My.Settings.behguard = True And My.Settings.netguard = True Then
            Label10.Text = secure
            Label10.ForeColor = Color.FromArgb(28, 147, 64)
            Label34.Text = shield1
            NotifyIcon1.Text = goods
            NotifyIcon1.Icon = My.Resources.Xgreen
        ElseIf My.Settings.fileguard = False And My.Settings.behguard = False And My.Settings.netguard = False Then
            Label10.Text = unsecure
            Label10.ForeColor = Color.FromArgb(226, 63, 63)
            Label34.Text = shield2
            NotifyIcon1.Text = bads
            NotifyIcon1.Icon = My.Resources.Xred
        Else
            Label10.Text = partial1
            Label10.ForeColor = Color.Orange
            Label34.Text = shield3
            NotifyIcon1.Text = oks
            NotifyIcon1.Icon = My.Resources.Xorange
        End If
    End Sub

    ''' <summary>
    ''' Makes sure the task definition that addTask hands to SchTasks exists: a logon task that
    ''' starts this program hidden in the tray with -boot.
    ''' </summary>
    Private Sub verifyTask()
        Try
            ' The task XML embeds Application.ExecutablePath, so moving the program changes this
            ' text and causes the file to be rewritten on the next call.
            Dim taskxml As String = "<?xml version=""1.0"" encoding=""UTF-16""?>" & vbCrLf &
                "<Task version=""1.2"" xmlns=""http://schemas.microsoft.com/windows/2004/02/mit/task"">" & vbCrLf &
                "  <Triggers><LogonTrigger><Enabled>true</Enabled></LogonTrigger></Triggers>" & vbCrLf &
                "  <Principals><Principal id=""Author""><RunLevel>HighestAvailable</RunLevel></Principal></Principals>" & vbCrLf &
                "  <Settings><DisallowStartIfOnBatteries>false</DisallowStartIfOnBatteries><StopIfGoingOnBatteries>false</StopIfGoingOnBatteries><ExecutionTimeLimit>PT0S</ExecutionTimeLimit></Settings>" & vbCrLf &
                "  <Actions Context=""Author""><Exec><Command>""" & Application.ExecutablePath & """</Command><Arguments>-boot</Arguments></Exec></Actions>" & vbCrLf &
                "</Task>"
            ' cdrive is joined to the folder name without a separator, so it has to end with one.
            If Not Directory.Exists(cdrive & "telvevik") Then
                Directory.CreateDirectory(cdrive & "telvevik")
            End If
            ' The file is written only when it is missing or its text differs. ReadAllText detects
            ' the UTF-16 byte order mark, so an unchanged file compares equal.
            If Not File.Exists(cdrive & "telvevik\startup.xml") OrElse Not File.ReadAllText(cdrive & "telvevik\startup.xml") = taskxml Then
                ' Encoding.Unicode writes UTF-16 with a byte order mark, which matches the
                ' encoding the XML declaration names.
                File.WriteAllText(cdrive & "telvevik\startup.xml", taskxml, System.Text.Encoding.Unicode)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Handles both the tray menu item and a double-click on the tray icon. ShowInTaskbar is set
    ''' back to True before the window is shown again.
    ''' </summary>
    Private Sub ToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem1.Click, NotifyIcon1.MouseDoubleClick
        Me.ShowInTaskbar = True
        Me.Show()
        Me.WindowState = FormWindowState.Normal
        Me.BringToFront()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles CheckForUpdatesToolStripMenuItem1.Click
        ' The tray entry goes through Button5_Click, so the password, scan and caption checks
        ' apply here too.
        Button5_Click(sender, e)
    End Sub

    Private Sub ProtectionToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ProtectionToolStripMenuItem.Click
        ToolStripMenuItem1_Click(sender, e)
        hometab.BringToFront()
        ' Label3_Click is skipped while Label3 already shows closepopup, so repeated use of this
        ' item does not call it again.
        If Not Label3.Text = closepopup Then Label3_Click(sender, e)
    End Sub

    Private Sub EnableGameModeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableGameModeToolStripMenuItem.Click
        ToolStripMenuItem1_Click(sender, e)
        Button7_Click(sender, e)
    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseToolStripMenuItem.Click
        areyousure.Show()
    End Sub

    ''' <summary>
    ''' The captions are set each time the menu opens, so the current language strings appear
    ''' without rebuilding the menu.
    ''' </summary>
    Private Sub ContextMenuStrip1_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip1.Opening
        ToolStripMenuItem1.Text = MenuItem1
        CheckForUpdatesToolStripMenuItem1.Text = CheckForUpdatesMenuItem1
        ProtectionToolStripMenuItem.Text = ProtectionMenuItem
        EnableGameModeToolStripMenuItem.Text = EnableGameModeMenuItem
        CloseToolStripMenuItem.Text = CloseMenuItem
    End Sub

    Private Sub ContextMenuStrip2_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip2.Opening
        ToolStripMenuItem2.Text = MenuItem2
        ToolStripMenuItem3.Text = MenuItem3
        AddToWhitelistToolStripMenuItem1.Text = AddtoWhitelistMenuItem1
        AddToWhitelistToolStripMenuItem.Text = AddtoWhitelistMenuItem
        ToolStripMenuItem4.Text = MenuItem4
        CopyClipToolStripMenuItem.Text = CopyClipMenuItem
    End Sub

End Class
