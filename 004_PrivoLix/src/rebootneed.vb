''' <summary>
''' A notification form that slides up into the bottom-right corner of the primary screen's working
''' area and offers to restart the computer. On load it places itself just below the working area,
''' starts Timer1 to raise itself, and applies localized texts and control positions from a language
''' file. Dragging FormMenu moves the form, using the cursor offset stored on mouse down. Button2
''' runs an immediate hidden restart and closes the form, while Button1 and Button3 only close it.
''' </summary>
Public Class rebootneed

    ''' <summary>
    ''' Starts at the working area height, matching the start position set in Load, and each Timer1
    ''' tick lowers it to move the form up.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer


    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores where the cursor sits inside the form, so the grab point stays fixed while
        ' moving. For example, a cursor at X 500 with Left 420 stores 80, and moving the cursor to
        ' 600 then sets Left to 520.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Top = Windows.Forms.Cursor.Position.Y - mousey
            Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub load_lng()
        ' A missing language file throws here, outside the inner Try, so the exception reaches the
        ' Try in Load.
        Dim sw As New IO.StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim l As String = sw.ReadToEnd
        sw.Close()
        Dim type As String
        Dim type2 As String
        Try
            For Each line In l.Split(vbNewLine)
                line = line.Trim().Replace("\n", vbNewLine)
                If line.Length > 0 Then
                    If Not type = 1 Then
                        If line.Contains("[") Then
                            If line.ToLower.Contains(Me.Name.ToLower) Then
                                type = 1
                            Else
                                type = 0
                            End If
                        Else
                            type = 0
                        End If
                    End If
                    If Not type2 = 1 Then
                        If line.Contains("[") Then
                            If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                type2 = 1
                                type = 0
                            Else
                                type2 = 0
                            End If
                        Else
                            type2 = 0
                        End If
                    End If
                    ' These checks recompute both flags on every header line. A
                    ' [rebootneed_placement] header contains the form name, so it first sets type
                    ' to 1, then the exact match below resets type to 0 and sets type2. This keeps
                    ' placement lines out of the text branch.
                    If line.Contains("[") Then
                        If line.ToLower.Contains(Me.Name.ToLower) Then
                            type = 1
                        Else
                            type = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            type2 = 1
                            type = 0
                        Else
                            type2 = 0
                        End If
                    End If
                    ' Placement lines read "ControlName=x,y", so "Button2=10,40" moves Button2 to
                    ' (10,40), but only when exactly one control has that name. A line missing "="
                    ' or a comma throws, and the Catch below ends parsing.
                    If type2 = 1 Then
                        If Not line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            Dim x = line.Split("=")
                            Dim ctn = Me.Controls.Find(x(0), True)
                            Dim points = x(1).Split(",")
                            If ctn.Count = 1 Then
                                ctn(0).Location = New Point(points(0), points(1))
                            End If
                        End If
                    End If
                    ' Text lines read "ControlName=Text". Only the part between the first and
                    ' second "=" is used. The Label5 entry also becomes the window title.
                    If type = 1 Then
                        Dim x = line.Split("=")
                        Dim ctn = Me.Controls.Find(x(0), True)
                        If ctn.Count = 1 Then
                            ctn(0).Text = x(1)
                        End If
                        If x(0) = "Label5" Then
                            Text = x(1)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Sub rebootneed_Load() Handles MyBase.Load
        ' The top edge sits at the working area's bottom, so the form starts out of view and
        ' Timer1 slides it up.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Try
            load_lng()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        y = y - 4
        Me.Location = New System.Drawing.Point(Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' With a working height of 1040 and a form height of 200, the timer stops once y reaches
        ' 840, which takes 50 ticks of 4 pixels.
        If y <= Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            Timer1.Stop()
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            ' Restarts with zero delay and a hidden window. A launch failure is ignored, and the
            ' form closes either way.
            Shell("Shutdown -r -t 0", AppWinStyle.Hide)
        Catch ex As Exception

        End Try
        Me.Close()
    End Sub
End Class
