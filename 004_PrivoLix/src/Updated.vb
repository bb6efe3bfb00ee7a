' Shows a small window that slides up into the bottom-right corner of the primary screen's working
' area, waits, then closes itself. On load the window is placed just below the working area,
' Timer1 raises it 4 pixels per tick, then hands over to Timer2, which counts ticksleft down and
' closes the form at zero. Dragging FormMenu moves the window. load_lng applies control positions
' and texts from the language file selected in My.Settings.lang.
Imports System.IO
Public Class Updated
    ''' <summary>
    ''' Current top edge used by the slide-in animation; it starts at the working area's bottom, so
    ''' the form begins fully below the visible area.
    ''' </summary>
    Dim y As Integer = Screen.PrimaryScreen.WorkingArea.Height
    ''' <summary>
    ''' Countdown for Timer2; it is a String, so the arithmetic and comparison in Timer2_Tick rely
    ''' on implicit numeric conversion.
    ''' </summary>
    Dim ticksleft As String = 20
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's offset from the form's top-left corner, so MouseMove can keep the
        ' grab point under the cursor instead of jumping the corner to it.
        mousex = Windows.Forms.Cursor.Position.X - Me.Left
        mousey = Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub
    Private Sub FormMenu_MouseMove(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseMove

        If drag Then
            Me.Top = Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = Windows.Forms.Cursor.Position.X - mousex
        End If


    End Sub
    Private Sub FormMenu_MouseUp(sender As Object, e As MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub
    ''' <summary>
    ''' Reads the language file line by line. lineOK marks the "[name_placement]" section, whose
    ''' lines set control locations. lineOK2 marks any other section header containing this form's
    ''' name, whose lines set control texts.
    ''' </summary>
    Sub load_lng()
        Dim lineOK As String = Nothing
        Dim lineOK2 As String = Nothing
        ' The file path is the startup folder plus "\language\" plus the setting plus ".lng", e.g.
        ' "...\language\en.lng".
        Dim sr As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim _str As String = sr.ReadToEnd()
        sr.Close()
        Try
            For Each _line As String In _str.Split(ControlChars.CrLf)
                ' A literal "\n" in a text value becomes a real line break.
                _line = _line.Trim.Replace("\n", vbCrLf)
                If Not _line.Length = 0 Then
                    If Not lineOK2 = 1 Then
                        If _line.Contains("[") Then
                            If _line.ToLower.Contains(Me.Name.ToLower) Then
                                lineOK2 = 1
                            Else
                                lineOK2 = 0
                            End If
                        Else
                            lineOK2 = 0
                        End If
                    End If
                    If Not lineOK = 1 Then
                        If _line.Contains("[") Then
                            If _line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                lineOK = 1
                                lineOK2 = 0
                            Else
                                lineOK = 0
                            End If
                        Else
                            lineOK = 0
                        End If
                    End If
                    If _line.Contains("[") Then
                        If _line.ToLower.Contains(Me.Name.ToLower) Then
                            lineOK2 = 1
                        Else
                            lineOK2 = 0
                        End If
                    End If
                    ' This check runs after the name-contains check, so "[updated_placement]"
                    ' first sets lineOK2 to 1 and is then reset to 0, enabling only placement
                    ' mode.
                    If _line.Contains("[") Then
                        If _line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            lineOK = 1
                            lineOK2 = 0
                        Else
                            lineOK = 0
                        End If
                    End If
                    If lineOK = 1 Then
                        If Not _line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            ' A line such as "Button1=10,20" moves Button1 to (10, 20). The move
                            ' happens only if exactly one control, searched recursively, has that
                            ' name.
                            Dim aline As String() = _line.Split(New Char() {"="c})
                            Dim itms As Control() = Me.Controls.Find(aline(0), True)
                            Dim pos As String() = aline(1).Split(New Char() {","c})
                            If itms.Count = 1 Then
                                itms(0).Location = New Point(pos(0), pos(1))
                            End If
                        End If
                    End If
                    If lineOK2 = 1 Then
                        ' A line such as "Label1=Hello" sets that control's Text, again only when
                        ' the name matches exactly one control.
                        Dim aline As String() = _line.Split(New Char() {"="c})
                        Dim itms As Control() = Me.Controls.Find(aline(0), True)
                        If itms.Count = 1 Then
                            itms(0).Text = aline(1)
                        End If
                        ' The Label5 entry also becomes the window caption.
                        If aline(0) = "Label5" Then Me.Text = aline(1)
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Sub Updated_Load() Handles MyBase.Load
        ' The y coordinate equals the working area height, which puts the form just below the
        ' visible area.
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height)
        Timer1.Start()
        Try
            load_lng()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        y -= 4
        Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, y)
        ' For example, with a 1040-pixel working area and a 120-pixel form, the slide stops once y
        ' is at or below 920, after 30 ticks.
        If y <= Screen.PrimaryScreen.WorkingArea.Height - Me.Height Then
            Timer1.Stop()
            Timer2.Start()
        End If
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Timer2_Tick(sender As Object, e As EventArgs) Handles Timer2.Tick
        ' Starting from 20, the form closes on the twentieth Timer2 tick, and the counter is reset
        ' to 20 before closing.
        ticksleft = ticksleft - 1.0
        If ticksleft = 0 Then
            ticksleft = 20
            Me.Close()
        End If
    End Sub
End Class
