' Shows a small popup form that slides up into the bottom-right corner of the primary screen's
' working area, waits through a countdown and then closes itself. On load, the form is placed just
' below the visible area. Timer1 then raises it, and once it is fully shown, Timer2 counts down to
' close it. The user can drag the form by FormMenu or close it with Button1. Control captions and
' positions come from a language file chosen by My.Settings.lang.
Imports System
Imports System.Windows.Forms
Imports System.IO
Public Class msgb
    Private y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' Countdown of Timer2 ticks left before the popup closes itself.
    ''' </summary>
    Dim ticksleft As String = 20
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer
    Private Sub FormMenu_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's offset inside the form so that MouseMove can keep that same point
        ' under the cursor while dragging.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub
    Private Sub FormMenu_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        ticksleft -= 1
        If ticksleft = 0 Then
            ' The counter is reset so that a later run of Timer2 starts again from 20.
            ticksleft = 20
            Me.Close()
        End If
    End Sub
    Private Sub load_lng()
        Dim str_placement As String
        Dim str_pass As String
        ' The reader is opened outside the Try, so a missing file raises out of this method to the
        ' Try in msgb_Load.
        Dim f As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim lngstr As String = f.ReadToEnd()
        f.Close()
        Try
            ' Any header line containing "[" and this form's name turns on text mode. The exact
            ' header "[<name>_placement]" turns on placement mode and turns text mode off. Any
            ' other header turns both modes off. Other lines keep the current mode.
            For Each line As String In lngstr.Split(vbCrLf)
                line = line.Trim.Replace("\n", vbNewLine)
                If line.Length = 0 Then Continue For
                If str_pass <> 1 Then
                    If line.Contains("[") Then
                        If line.ToLower.Contains(Me.Name.ToLower) Then
                            str_pass = 1
                        Else
                            str_pass = 0
                        End If
                    Else
                        str_pass = 0
                    End If
                End If
                If str_placement <> 1 Then
                    If line.Contains("[") Then
                        If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            str_placement = 1
                            str_pass = 0
                        Else
                            str_placement = 0
                        End If
                    Else
                        str_placement = 0
                    End If
                End If
                If line.Contains("[") Then
                    If line.ToLower.Contains(Me.Name.ToLower) Then
                        str_pass = 1
                    Else
                        str_pass = 0
                    End If
                End If
                If line.Contains("[") Then
                    If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        str_placement = 1
                        str_pass = 0
                    Else
                        str_placement = 0
                    End If
                End If
                If str_placement = 1 Then
                    If line.ToLower <> "[" & Me.Name.ToLower & "_placement]" Then
                        ' In placement mode a line such as "Button1=120,40" moves the single
                        ' control named Button1 to (120,40).
                        Dim str_split = line.Split("=")
                        Dim tfc = Me.Controls.Find(str_split(0), True)
                        Dim arr2 = str_split(1).Split(",")
                        If tfc.Count = 1 Then
                            tfc(0).Location = New Point(arr2(0), arr2(1))
                        End If
                    End If
                End If
                If str_pass = 1 Then
                    ' A line without "=" throws here, and the empty Catch then ends the parse,
                    ' skipping all remaining lines.
                    Dim str_split = line.Split("=")
                    Dim tfc = Me.Controls.Find(str_split(0), True)
                    If tfc.Count = 1 Then
                        tfc(0).Text = str_split(1)
                    End If
                    ' The Label5 entry also becomes the form's title bar text.
                    If str_split(0) = "Label5" Then
                        Me.Text = str_split(1)
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    Public Sub msgb_Load() Handles MyBase.Load
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Try
            Call load_lng()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        ' Raises the form 4 pixels per tick. For a working-area height of 1040 and a form height
        ' of 120, it stops after 30 ticks at y = 920 and then starts the close countdown.
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            Timer1.Stop()
            Timer2.Start()
        End If
    End Sub
End Class
