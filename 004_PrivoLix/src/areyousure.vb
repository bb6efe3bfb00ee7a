' Shows a confirmation dialog that the user can drag by FormMenu. Two buttons close it, and a
' third saves settings and exits the application. On load it reads the language file named by the
' lang setting. Under a header containing the form's name, each Name=value line sets that
' control's text. Under the exact "[formname_placement]" header, each Name=x,y line sets that
' control's location.
Imports System.IO
Public Class areyousure
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' Stores the cursor's screen offset from the form's corner so the grab point stays under
        ' the cursor during the drag; for example, cursor X 500 with the form's Left at 420 gives
        ' mousex 80.
        mousex = System.Windows.Forms.Cursor.Position.X - Me.Left
        mousey = System.Windows.Forms.Cursor.Position.Y - Me.Top
    End Sub

    Private Sub FormMenu_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseMove
        ' drag is true only between a MouseDown and a MouseUp on FormMenu.
        If drag Then
            Me.Top = System.Windows.Forms.Cursor.Position.Y - mousey
            Me.Left = System.Windows.Forms.Cursor.Position.X - mousex
        End If
    End Sub

    Private Sub FormMenu_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseUp
        drag = False
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Settings are saved first because Application.Exit ends the program.
        My.Settings.Save()
        Application.Exit()
    End Sub
    Public Sub load_lng()
        ' A missing file throws here, outside the Try, and the exception is swallowed by
        ' areyousure_Load.
        Dim objReader As New System.IO.StreamReader(Application.StartupPath + "\language\" + My.Settings.lang + ".lng")
        Dim content As String = objReader.ReadToEnd
        objReader.Close()
        Dim str As String

        Try
            ' check current form
            For Each str In content.Split(vbNewLine)
                ' A literal \n in the file becomes a real line break in the control's text.
                str = str.Trim.Replace("\n", vbNewLine)

                If str.Length Then
                    ' Declared without an initializer inside the loop, these keep the previous
                    ' line's values, so a section lasts until the next header.
                    Dim currentLang As String
                    Dim currentForm As String

                    Dim line() As String

                    If Not currentForm = 1 Then
                        If str.Contains("[") Then
                            If str.ToLower.Contains(Me.Name.ToLower) Then
                                currentForm = 1
                            Else
                                currentForm = 0
                            End If
                        Else
                            currentForm = 0
                        End If
                    End If

                    If Not currentLang = 1 Then
                        If str.Contains("[") Then
                            If str.ToLower = "[" & Me.Name.ToLower & "_placement" & "]" Then
                                currentLang = 1
                                currentForm = 0
                            Else
                                currentLang = 0
                            End If
                        Else
                            currentLang = 0
                        End If
                    End If

                    ' The placement header also contains the form name, so the check below clears
                    ' currentForm again for it.
                    If str.Contains("[") Then
                        If str.ToLower.Contains(Me.Name.ToLower) Then
                            currentForm = 1
                        Else
                            currentForm = 0
                        End If
                    End If

                    If str.Contains("[") Then
                        If str.ToLower = "[" & Me.Name.ToLower & "_placement" & "]" Then
                            currentLang = 1
                            currentForm = 0
                        Else
                            currentLang = 0
                        End If
                    End If

                    If currentLang = 1 Then
                        If Not str.ToLower = "[" & Me.Name.ToLower & "_placement" & "]" Then
                            ' For example, "Button3=10,20" moves Button3 to (10,20); the parts
                            ' convert to Integer implicitly.
                            line = str.Split("=")
                            Dim pClist = Me.Controls.Find(line(0), True)
                            Dim location() As String = line(1).Split(",")
                            ' Find searches nested controls, and the value is applied only when
                            ' exactly one control matches.
                            If pClist.Count = 1 Then
                                pClist(0).Location = New Drawing.Point(location(0), location(1))
                            End If
                        End If
                    End If

                    If currentForm = 1 Then
                        Dim line1() As String
                        Dim tClist As String
                        tClist = str

                        line1 = tClist.Split("=")

                        Dim clist = Me.Controls.Find(line1(0), True)
                        If clist.Count = 1 Then
                            clist(0).Text = line1(1)
                        End If
                        ' Label5's entry also becomes the window title.
                        If line1(0) = "Label5" Then
                            Me.Text = line1(1)
                        End If
                    End If

                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Sub areyousure_Load() Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception

        End Try
    End Sub
End Class
