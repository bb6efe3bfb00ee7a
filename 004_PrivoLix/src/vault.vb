Imports System.IO

''' <summary>
''' Form for the vault list. Each row holds the original path, a status text, and the path of the
''' vault copy in the zero-width third column.
''' </summary>
Public Class vault
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Dim success As String = "Success!"
    Dim errormsg As String = "Error!"
    Dim prot As String = "Protected"
    Dim lvname1 As String = "File Path"
    Dim lvname2 As String = "Status"
    'Form Dragging
    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
        ' This is the cursor's offset from the form's corner, kept so the grab point stays put.
        ' Cursor X 500 with form left 400 gives 100, and a later cursor X 520 moves the form to
        ' 420.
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
    Private Sub vault_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Listview1.Items.Clear()
            ' Each line of vault.xdb is "original,vault copy". A missing or unreadable file leaves
            ' the list empty or partial without any message.
            Dim sf As New StreamReader(Application.StartupPath & "\vault.xdb")
            While sf.Peek > -1
                Dim ln As String = sf.ReadLine
                ' The vault copy's path starts at the comma before the vault folder: the original
                ' path and the file name may hold commas.
                Dim cut As Integer = ln.LastIndexOf("," & Application.StartupPath & "\vault\")
                Dim ar() As String = {ln.Substring(0, cut), ln.Substring(cut + 1)}
                Dim lvi As New ListViewItem
                lvi = Listview1.Items.Add(ar(0))
                ' load_lng runs after this loop, so rows read here show the built-in status text,
                ' not the translated one.
                lvi.SubItems.Add(prot)
                lvi.SubItems.Add(ar(1))
            End While
            sf.Close()
        Catch ex As Exception

        End Try
        load_lng()
    End Sub
    ''' <summary>
    ''' Reads the language file named by the lang setting. Under a header containing the form name,
    ''' key=value lines set control texts and messages. Under "[vault_placement]", name=x,y lines
    ''' set control locations.
    ''' </summary>
    Public Sub load_lng()
        Dim file As String = My.Settings.lang
        ' This is opened outside the Try, so a missing language file throws to the caller.
        Dim sr As New StreamReader((Application.StartupPath & "\language\" & file & ".lng"))
        Dim lngstr As String = sr.ReadToEnd()
        sr.Close()
        Try
            ' Split gets a Char here, so only the first character of vbCrLf, the CR, is used. The
            ' LF left at the start of each piece is removed by Trim below.
            Dim tokenize() As String = lngstr.Split(vbCrLf)
            Dim placement As Integer
            Dim control As Integer
            For Each line As String In tokenize
                Dim parsedline As String = line
                parsedline = parsedline.Trim.Replace("\n", vbCrLf)
                If parsedline.Length <> 0 Then
                    If control <> 1 Then
                        If parsedline.Contains("[") Then
                            If parsedline.ToLower.Contains(Me.Name.ToLower) Then
                                control = 1
                            Else
                                control = 0
                            End If
                        Else
                            control = 0
                        End If
                    End If
                    If placement <> 1 Then
                        If parsedline.Contains("[") Then
                            If parsedline.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                                placement = 1
                                ' A "[vault_placement]" header also contains the form name and so
                                ' set control above. It is cleared here so placement lines are not
                                ' read as texts.
                                control = 0
                            Else
                                placement = 0
                            End If
                        Else
                            placement = 0
                        End If
                    End If
                    ' Together with the checks above, only a line containing "[" changes the
                    ' section. Any other line keeps the current state of control and placement.
                    If parsedline.Contains("[") Then
                        If parsedline.ToLower.Contains(Me.Name.ToLower) Then
                            control = 1
                        Else
                            control = 0
                        End If
                    End If
                    If parsedline.Contains("[") Then
                        If parsedline.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            placement = 1
                            control = 0
                        Else
                            placement = 0
                        End If
                    End If
                    If placement = 1 Then
                        If Not parsedline.ToLower = "[" & Me.Name.ToLower & "_placement]" Then
                            Dim splitstr() As String = parsedline.Split("=")
                            ' Find also searches nested controls. A value is applied only when
                            ' exactly one control matches.
                            Dim ctl() As Control = Me.Controls.Find(splitstr(0), True)
                            Dim valori() As String = splitstr(1).Split(",")
                            If ctl.Count = 1 Then
                                ctl(0).Location = New Point(CInt(valori(0)), CInt(valori(1)))
                            End If
                        End If
                    End If
                    If control = 1 Then
                        ' Split on "=" keeps only the text up to the next "=", so values cannot
                        ' contain "=". Header lines have no value, but splitstr(1) is read only
                        ' when a key matches.
                        Dim splitstr() As String = parsedline.Split("=")
                        Dim ctl() As Control = Me.Controls.Find(splitstr(0), True)
                        If ctl.Count = 1 Then
                            ctl(0).Text = splitstr(1)
                        End If
                        If splitstr(0) = "success" Then
                            success = splitstr(1)
                        End If
                        If splitstr(0) = "errormsg" Then
                            errormsg = splitstr(1)
                        End If
                        If splitstr(0) = "prot" Then
                            prot = splitstr(1)
                        End If
                        If splitstr(0) = "lvname1" Then
                            lvname1 = splitstr(1)
                        End If
                        If splitstr(0) = "lvname2" Then
                            lvname2 = splitstr(1)
                        End If
                    End If
                End If
            Next
            Listview1.Columns.Item(0).Text = lvname1
            Listview1.Columns.Item(1).Text = lvname2

        Catch
            ' Any parse error, such as a non-numeric coordinate, ends loading here. Later lines
            ' and the column header texts are then skipped.
            Exit Sub
        End Try
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Close()
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.WindowState = FormWindowState.Minimized
    End Sub
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            If Listview1.CheckedItems.Count > 0 Then
                For Each lvi As ListViewItem In Listview1.CheckedItems
                    If System.IO.File.Exists(lvi.SubItems.Item(2).Text) Then
                        Dim ac As System.Security.AccessControl.FileSystemSecurity
                        ac = System.IO.File.GetAccessControl(lvi.SubItems.Item(2).Text)
                        ' The Deny rule for the current user blocks reading the vault copy, so it
                        ' is lifted first and put back after the copy.
                        ac.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                        System.IO.File.SetAccessControl(lvi.SubItems.Item(2).Text, ac)
                        ' The Deny rule goes back also when the copy fails.
                        Try
                            System.IO.File.Copy(lvi.SubItems.Item(2).Text, lvi.Text, True)
                        Finally
                            Dim ac2 As System.Security.AccessControl.FileSystemSecurity
                            ac2 = System.IO.File.GetAccessControl(lvi.SubItems.Item(2).Text)
                            ac2.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                            System.IO.File.SetAccessControl(lvi.SubItems.Item(2).Text, ac2)
                        End Try
                    Else
                        ' A missing vault copy only shows a message. The loop goes on and the
                        ' success message still follows.
                        MsgBox(errormsg, MsgBoxStyle.Exclamation)
                    End If
                Next
                MsgBox(success, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Try
            If Listview1.CheckedItems.Count > 0 Then
                For Each lvi As ListViewItem In Listview1.CheckedItems
                    ' Only the original is checked here, as it is the source of the copy.
                    If System.IO.File.Exists(lvi.Text) Then
                        Dim ac As System.Security.AccessControl.FileSystemSecurity
                        ac = System.IO.File.GetAccessControl(lvi.SubItems.Item(2).Text)
                        ac.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                        System.IO.File.SetAccessControl(lvi.SubItems.Item(2).Text, ac)
                        ' The Deny rule goes back also when the copy fails.
                        Try
                            System.IO.File.Copy(lvi.Text, lvi.SubItems.Item(2).Text, True)
                        Finally
                            Dim ac2 As System.Security.AccessControl.FileSystemSecurity
                            ac2 = System.IO.File.GetAccessControl(lvi.SubItems.Item(2).Text)
                            ac2.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                            System.IO.File.SetAccessControl(lvi.SubItems.Item(2).Text, ac2)
                        End Try
                    Else
                        MsgBox(errormsg, MsgBoxStyle.Exclamation)
                    End If
                Next
                MsgBox(success, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Try
            If Listview1.CheckedItems.Count > 0 Then
                For Each lvi As ListViewItem In Listview1.CheckedItems
                    If System.IO.File.Exists(lvi.SubItems.Item(2).Text) Then
                        Dim ac As System.Security.AccessControl.FileSystemSecurity
                        ac = System.IO.File.GetAccessControl(lvi.SubItems.Item(2).Text)
                        ac.RemoveAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                        System.IO.File.SetAccessControl(lvi.SubItems.Item(2).Text, ac)
                        System.IO.File.Delete(lvi.SubItems.Item(2).Text)
                        Listview1.Items.Remove(lvi)
                    Else
                        MsgBox(errormsg, MsgBoxStyle.Exclamation)
                    End If
                Next
                ' The whole file is rewritten from the rows left, in the "original,vault copy"
                ' form vault_Load reads.
                Dim sf As New StreamWriter(Application.StartupPath & "\vault.xdb")
                For i As Integer = 0 To Listview1.Items.Count - 1
                    sf.WriteLine(Listview1.Items(i).Text & "," & Listview1.Items(i).SubItems(2).Text)
                Next
                sf.Close()
                MsgBox(success, MsgBoxStyle.Information)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        OpenFileDialog1.ShowDialog()
    End Sub
    Friend Shared Function getfilenamewithnoext(ByVal fullpath As String) As String
        ' Drops folder and extension: "C:\docs\report.pdf" gives "report".
        Return Path.GetFileNameWithoutExtension(fullpath)
    End Function
    Private Sub OpenFileDialog1_FileOk(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            For Each str As String In OpenFileDialog1.FileNames
                ' The vault name is the file name with its extension, then day-month-year, then a
                ' 12-hour h-mm-ss time. There is no separator after the name and no leading zero on
                ' day or month. Two picks of the same file name in the same second get the same path.
                Dim newpath As String = Application.StartupPath & "\vault\" & Path.GetFileName(str) & DateTime.Now.Day & "-" & DateTime.Now.Month & "-" & DateTime.Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".vault"
                ' Copy needs the vault folder under the startup path to exist already.
                File.Copy(str, newpath, True)
                Dim ac As System.Security.AccessControl.FileSystemSecurity
                ac = System.IO.File.GetAccessControl(newpath)
                ' The Deny rule is added only after the copy, since it also denies writing.
                ac.AddAccessRule(New System.Security.AccessControl.FileSystemAccessRule(Environment.UserName, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Deny))
                System.IO.File.SetAccessControl(newpath, ac)

                Dim lvi As New ListViewItem
                lvi = Listview1.Items.Add(str)
                lvi.SubItems.Add(prot)
                lvi.SubItems.Add(newpath)

            Next
            ' Rewrites the file with every row, including those loaded at startup.
            Dim sf As New StreamWriter(Application.StartupPath & "\vault.xdb")
            For i As Integer = 0 To Listview1.Items.Count - 1
                sf.WriteLine(Listview1.Items(i).Text & "," & Listview1.Items(i).SubItems(2).Text)
            Next
            sf.Close()
            MsgBox(success, MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
End Class
