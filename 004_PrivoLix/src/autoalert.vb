''' <summary>
''' Shows a small alert window that slides up from below the bottom-right corner of the primary
''' screen's working area, stays in place for a fixed number of ticks and then closes itself. On
''' load it copies Label1's text into TextBox1, closes at once if that text is empty, and hands the
''' text to Form1.rtpdb.Remove. Timer1 drives the slide, then starts Timer2 for the countdown. Every
''' close path in the form clears Form1.autoalertshown, which load sets. FormMenu can be dragged to
''' move the window, and load_lng applies captions and control positions from the current language
''' file.
''' </summary>
Public Class autoalert

    ''' <summary>
    ''' Starting position of the window's top edge, just below the visible working area. Timer1
    ''' lowers it by 4 each tick.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' Counts Timer2 ticks left before the alert closes. It is reset to 20 on close.
    ''' </summary>
    Dim ticksleft As String = 20

    Private drag As Boolean
    Private mousex As Integer
    Private mousey As Integer

    Private Sub FormMenu_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's offset from the form's top-left corner. For example, cursor
        ' (500,300) with the form at (450,280) gives (50,20), and MouseMove keeps that offset so
        ' the form moves with the cursor.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Form1.autoalertshown = False
        Me.Close()
    End Sub

    Private Sub load_lng()

        Dim sr As New IO.StreamReader(Application.StartupPath + "\language\" + My.Settings.lang + ".lng")
        Dim lang = sr.ReadToEnd()
        sr.Close()

        Dim state As String
        Dim placement As String
        Try

            ' Splitting on CR and then trimming also removes the LF of CRLF line ends. A literal
            ' \n in a value becomes a real line break.
            For Each line As String In lang.Split(ControlChars.Cr)
                Dim current_line As String = line.Trim().Replace("\n", ControlChars.NewLine)
                If Not current_line.Length = 0 Then
                    If state <> 1 Then
                        If current_line.Contains("[") Then
                            If current_line.ToLower.Contains(Me.Name.ToLower) Then
                                state = 1
                            Else
                                state = 0
                            End If
                        Else
                            state = 0
                        End If
                    End If
                    If placement <> 1 Then
                        If current_line.Contains("[") Then
                            If current_line.ToLower = "[" + Me.Name.ToLower + "_placement]" Then
                                placement = 1
                                state = 0
                            Else
                                placement = 0
                            End If
                        Else
                            placement = 0
                        End If
                    End If
                    ' A header containing the form name turns on text mode. The placement header
                    ' also contains the name, so the next block turns text mode off again and
                    ' switches to placement mode instead.
                    If current_line.Contains("[") Then
                        If current_line.ToLower.Contains(Me.Name.ToLower) Then
                            state = 1
                        Else
                            state = 0
                        End If
                    End If
                    If current_line.Contains("[") Then
                        If current_line.ToLower = "[" + Me.Name.ToLower + "_placement]" Then
                            placement = 1
                            state = 0
                        Else
                            placement = 0
                        End If
                    End If
                    If placement = 1 Then
                        If Not current_line.ToLower = "[" + Me.Name.ToLower + "_placement]" Then
                            ' Placement lines have the form ControlName=x,y. A line without a
                            ' comma throws, the catch below ends the whole loop, and later lines
                            ' are not applied.
                            With current_line.Split("=")
                                Dim obj() = Me.Controls.Find(.ElementAt(0), True)
                                With .ElementAt(1).Split(",")
                                    If obj.Count = 1 Then
                                        obj(0).Location = New Point(.ElementAt(0), .ElementAt(1))
                                    End If
                                End With
                            End With
                        End If
                    End If
                    If state = 1 Then
                        ' Text lines have the form ControlName=text. The Label5 entry also sets
                        ' the window caption.
                        With current_line.Split("=")
                            Dim obj() = Me.Controls.Find(.ElementAt(0), True)
                            If obj.Count = 1 Then
                                obj(0).Text = .ElementAt(1)
                            End If
                            If .ElementAt(0) = "Label5" Then
                                Me.Text = .ElementAt(1)
                            End If
                        End With
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    Public Sub autoalert_Load() Handles MyBase.Load
        Form1.autoalertshown = True
        Try
            TextBox1.Text = Label1.Text
            ' An empty alert text means there is nothing to show, so the form closes before it is
            ' positioned or the timers start.
            If Label1.Text = "" Then
                Form1.autoalertshown = False
                Me.Close()
                Exit Sub
            End If
        Catch ex As Exception
            Form1.autoalertshown = False
            Me.Close()
            Exit Sub
        End Try

        ' X is chosen so the right edge sits on the working area's right edge. Y equals the
        ' working area height, so the form starts fully hidden below it.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, _
                                Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Dim tip As New ToolTip
        tip.SetToolTip(TextBox1, TextBox1.Text)
        ' This runs only after the text has been checked as non-empty and the form has committed
        ' to showing it.
        Form1.rtpdb.Remove(Label1.Text)

        Try
            load_lng()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        y -= 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)

        ' Stops once the form is fully visible. With a working area 1000 tall and a 120-tall form,
        ' this happens after 30 ticks, when y reaches 880.
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            If My.Settings.fgsound = True Then My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
            Timer1.Stop()
            Timer2.Start()
        End If
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ticksleft -= 1
        ' Closes after 20 ticks of Timer2, so the on-screen time depends on Timer2's interval.
        If ticksleft = 0 Then
            ticksleft = 20
            Form1.autoalertshown = False
            Me.Close()
        End If
    End Sub

End Class
