' Shows a small notice window that slides up into the bottom-right corner of the primary screen's
' working area, waits for a set number of timer ticks, and then closes itself. Timer1 runs the
' slide and then hands off to Timer2, which counts down to the close. On load, control labels,
' texts and positions are read from the language file named by the lang setting. The FormMenu
' control lets the user drag the window.
Imports System.Windows.Forms
Public Class scancomplete
    ''' <summary>
    ''' Current top edge used during the slide. It starts at the working-area height, so the window
    ''' begins just below the visible area.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' Remaining Timer2 ticks before the window closes. The value is converted to and from a number
    ''' on each tick.
    ''' </summary>
    Dim ticksleft As String = 20
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's offset from the window's corner, so the window keeps that offset
        ' while dragging instead of jumping under the pointer.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
    
    Private Sub load_lng()
        ' Reads the whole file from the language folder next to the executable, for example
        ' language\en.lng when the lang setting is en.
        Dim ln As New IO.StreamReader(Application.StartupPath & "\" & "language\" & My.Settings.lang & ".lng")
        Dim content As String = ln.ReadToEnd
        ln.Close()
        Dim exit_ As String
        Dim back As String
        Try
            ' Any line containing "[" acts as a section header and decides how the key=value lines
            ' after it are used. The scancomplete_placement section sets positions, and any other
            ' header naming this form sets texts. Any exception ends the loop, and lines already
            ' applied stay applied.
            For Each a As String In content.Split(vbNewLine)
                a = a.Trim.Replace("\n", vbNewLine)
                If a.Length = 0 Then Continue For
                If back <> 1 Then

                    If a.Contains("[") Then
                        If a.ToLower.Contains(Me.Name.ToLower) Then
                            back = 1
                        Else
                            back = 0
                        End If
                    Else
                        back = 0
                    End If
                End If
                If exit_ <> 1 Then
                    If a.Contains("[") Then
                        ' The placement header also contains the form name, so back is cleared
                        ' here to keep its entries from being treated as texts.
                        If a.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            exit_ = 1
                            back = 0
                        Else

                            exit_ = 0
                        End If

                    Else
                        exit_ = 0
                    End If
                End If
                If a.Contains("[") Then
                    If a.ToLower.Contains(Me.Name.ToLower) Then
                        back = 1
                    Else
                        back = 0
                    End If
                End If
                If a.Contains("[") Then
                    If a.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        exit_ = 1
                        back = 0
                    Else

                        exit_ = 0
                    End If
                End If
                If exit_ = 1 Then
                    If a.ToLower <> "[" & Me.Name.ToLower & "_placement]" Then
                        Dim b = a.Split("=")
                        ' Searches nested containers too. A value is applied only when exactly one
                        ' control has that name.
                        Dim u = Me.Controls.Find(b(0), True)

                        Dim c = b(1).Split(",")
                        If u.Count = 1 Then
                            ' A value such as 10,20 moves the control to x=10, y=20.
                            u(0).Location = New Point(c(0), c(1))
                        End If
                    End If
                End If
                If back = 1 Then
                    Dim s = a.Split("=")

                    Dim u = Me.Controls.Find(s(0), True)
                    If u.Count = 1 Then
                        u(0).Text = s(1)
                    End If
                    ' Label5's text also becomes the window title.
                    If s(0) = "Label5" Then
                        Me.Text = s(1)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Sub scancomplete_Load() Handles Me.Load
        ' Places the window flush with the right edge and just below the bottom of the working
        ' area, which matches the starting value of y.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Try

            load_lng()
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        y = y - 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' Stops once the window is fully visible. With a working height of 1040 and a window
        ' height of 100, this happens at y=940, after 25 ticks.
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            Timer1.Stop()
            Timer2.Start()
        End If
    End Sub

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ticksleft = ticksleft - 1
        ' The counter is reset before closing, so 20 ticks pass between the end of the slide and
        ' the close.
        If ticksleft = 0 Then
            ticksleft = 20
            Me.Close()

        End If
    End Sub
End Class
