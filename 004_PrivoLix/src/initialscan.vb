Imports System.IO

''' <summary>
''' First-run scan window: prepproc shows it while Form1.initialscana scans the running programs,
''' and initialscana closes it when the file guard takes over. Label2 shows the file being scanned.
''' </summary>
Public Class initialscan
    ''' <summary>
    ''' The first-run scan window can be dragged by its FormMenu strip and takes its captions and
    ''' control positions from the chosen language file when it loads. The three mouse handlers
    ''' share drag, mousex and mousey: MouseDown records where the cursor grabbed the window,
    ''' MouseMove follows it, and MouseUp stops the drag.
    ''' </summary>
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer

    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' The grab offset keeps the same point under the cursor: with the cursor at X 500 and Left
        ' at 300, mousex is 200, so a cursor at 520 puts Left at 320.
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

    Private Sub initialscan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' Any load_lng failure, including a missing language file, is swallowed, so the window
            ' still opens with its designer texts.
            load_lng()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads language\&lt;lang&gt;.lng: under a header with this form's name, Name=Text lines set
    ''' control texts; under "[initialscan_placement]", Name=x,y lines set locations. A missing file
    ''' throws to the caller.
    ''' </summary>
    Private Sub load_lng()
        Dim sr As New StreamReader(Application.StartupPath & "\language\" & My.Settings.lang & ".lng")
        Dim lngstr As String = sr.ReadToEnd()
        sr.Close()
        Try
            Dim control As Integer
            Dim placement As Integer
            For Each line As String In lngstr.Split(vbCrLf)
                line = line.Trim.Replace("\n", vbCrLf)
                If line.Length = 0 Then Continue For
                ' A line with a bracket is a header: the placement header turns on location mode,
                ' and any other header containing the form name turns on text mode. Other headers
                ' turn both modes off, so lines in other forms' sections are skipped.
                If line.Contains("[") Then
                    If line.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                        placement = 1
                        control = 0
                    ElseIf line.ToLower.Contains(Me.Name.ToLower) Then
                        placement = 0
                        control = 1
                    Else
                        placement = 0
                        control = 0
                    End If
                    Continue For
                End If
                Dim splitstr() As String = line.Split("=")
                ' Find searches nested controls too, and a line is only applied when exactly one
                ' control matches.
                Dim ctl() As Control = Me.Controls.Find(splitstr(0), True)
                If placement = 1 Then
                    Dim valori() As String = splitstr(1).Split(",")
                    If ctl.Count = 1 Then
                        ' For example, "Label2=12,40" moves Label2 to (12,40); a value that is not
                        ' a number throws, and the Catch ends the whole read.
                        ctl(0).Location = New Point(CInt(valori(0)), CInt(valori(1)))
                    End If
                End If
                If control = 1 Then
                    If ctl.Count = 1 Then
                        ctl(0).Text = splitstr(1)
                    End If
                    ' The Label5 text also becomes the window caption.
                    If splitstr(0) = "Label5" Then Me.Text = splitstr(1)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
