Imports System.IO

''' <summary>
''' Network monitor (Pro, opened by Button33). Lists the running programs with their firewall rule
''' and blocks or allows the selected one, keeping Form1's safelist, blocklist and database2 and
''' rules.xdb in step. firewallengine ends blocked programs while the network guard is on.
''' </summary>
Public Class netmonitor
    Dim drag As Boolean
    Dim mousex As Integer
    Dim mousey As Integer
    Dim allowed As String = "Allowed"
    Dim blocked As String = "Blocked"

    Private Sub FormMenu_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles FormMenu.MouseDown
        drag = True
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

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub netmonitor_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            load_lng()
        Catch ex As Exception

        End Try
        ListView1.Items.Clear()
        Try
            ' Each running program once, by its path; a path in blocklist is blocked, any other
            ' one allowed.
            Dim objw = GetObject("winmgmts:\\.\root\cimv2")
            Dim o = objw.ExecQuery("Select * from Win32_Process ")
            Dim listed As New List(Of String)
            For Each pname In o
                Dim path As String = pname.ExecutablePath.ToString
                If Not path = "" Then
                    If Not listed.Contains(path) Then
                        listed.Add(path)
                        Dim lvi As ListViewItem = ListView1.Items.Add(path)
                        If Form1.blocklist.Contains(path) Then
                            lvi.SubItems.Add(blocked)
                        Else
                            lvi.SubItems.Add(allowed)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Block: the program leaves safelist and goes into blocklist and database2, as netwload reads
    ''' a "block" line.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim path As String = ListView1.SelectedItems(0).Text
        Form1.safelist.Remove(path)
        If Not Form1.blocklist.Contains(path) Then
            Form1.blocklist.Add(path)
            Form1.database2.Add(path)
        End If
        saverules()
        ListView1.SelectedItems(0).SubItems(1).Text = blocked
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If ListView1.SelectedItems.Count = 0 Then Exit Sub
        Dim path As String = ListView1.SelectedItems(0).Text
        Form1.blocklist.Remove(path)
        Form1.database2.Remove(path)
        If Not Form1.safelist.Contains(path) Then
            Form1.safelist.Add(path)
        End If
        saverules()
        ListView1.SelectedItems(0).SubItems(1).Text = allowed
    End Sub

    ''' <summary>
    ''' Rewrites rules.xdb from the two lists, one "path|safe" or "path|block" line each.
    ''' </summary>
    Private Sub saverules()
        Try
            Dim w As New StreamWriter(Application.StartupPath & "\rules.xdb")
            For Each path As String In Form1.safelist
                w.WriteLine(path & "|" & "safe")
            Next
            For Each path As String In Form1.blocklist
                w.WriteLine(path & "|" & "block")
            Next
            w.Close()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Reads language\&lt;lang&gt;.lng: under a header with this form's name, Name=Text lines set
    ''' control texts and the allowed/blocked captions; under "[netmonitor_placement]", Name=x,y
    ''' lines set locations. A missing file throws to the caller.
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
                Dim ctl() As Control = Me.Controls.Find(splitstr(0), True)
                If placement = 1 Then
                    Dim valori() As String = splitstr(1).Split(",")
                    If ctl.Count = 1 Then
                        ctl(0).Location = New Point(CInt(valori(0)), CInt(valori(1)))
                    End If
                End If
                If control = 1 Then
                    If ctl.Count = 1 Then
                        ctl(0).Text = splitstr(1)
                    End If
                    If splitstr(0) = "Label5" Then Me.Text = splitstr(1)
                    If splitstr(0) = "ColumnHeader1" Then ColumnHeader1.Text = splitstr(1)
                    If splitstr(0) = "ColumnHeader2" Then ColumnHeader2.Text = splitstr(1)
                    If splitstr(0) = "allowed" Then allowed = splitstr(1)
                    If splitstr(0) = "blocked" Then blocked = splitstr(1)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
