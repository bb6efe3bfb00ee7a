Imports System.Net
Imports System.ComponentModel
Imports System.IO

Public Class programupd
    Dim erroroccurred As String
    Dim rusure_1 As String
    Dim rusure_2 As String
    Private WithEvents webclient1 As New WebClient

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'this will delete an old installation files
        If IO.File.Exists(Application.StartupPath & "\" & "Xvirus Updater.exe") Then
            IO.File.Delete(Application.StartupPath & "\" & "Xvirus Updater.exe")
        End If

        Dim readcurrentlng As New StreamReader(Application.StartupPath & "\" & "currentlng.dat")
        ' The language name, without the whitespace or line end around it, names the language file.
        Dim currentlngtext As String = readcurrentlng.ReadToEnd().Trim()
        readcurrentlng.Close()

        Dim readlng As New StreamReader(Application.StartupPath & "\" & "language" & "\" & currentlngtext & ".lng")
        Dim srcontent As String = readlng.ReadToEnd()
        readlng.Close()

        Dim language As String = Nothing
        Dim formautho As String = Nothing
        Dim detect() As String = Nothing
        Dim ctrl() As Control = Nothing
        Dim poin() As String = Nothing
        Dim ctrl1() As Control = Nothing


        Try
            For Each line As String In srcontent.Split(vbCrLf)
                line = line.Trim().Replace("\n", vbCrLf)

                If line.Length = 0 Then Continue For

                If formautho <> 1 Then
                    If line.Contains("[") Then
                        If line.Contains(Name) Then
                            formautho = 1
                        Else
                            formautho = 0
                        End If
                    Else
                        formautho = 0
                    End If
                End If

                If language <> 1 Then

                    If line.Contains("[") Then
                        If line = "[" & Name & "_" & "placement" & "]" Then
                            language = 1
                            formautho = 0

                        Else
                            language = 0
                        End If
                    Else
                        language = 0
                    End If

                End If

                If line.Contains("[") Then
                    If line.Contains(Name) Then
                        formautho = 1
                    Else
                        formautho = 0
                    End If
                End If

                If line.Contains("[") Then
                    If line = "[" & Name & "_" & "placement" & "]" Then
                        language = 1
                        formautho = 0
                    Else
                        language = 0
                    End If
                End If

                If language = 1 Then
                    If line <> "[" & Name & "_" & "placement" & "]" Then
                        detect = line.Split("=")
                        ctrl = Controls.Find(detect(0), True)
                        poin = detect(1).Split(",")
                        If ctrl.Count = 1 Then
                            ctrl(0).Location = New Point(poin(0), poin(1))
                        End If
                    End If

                End If

                If formautho = 1 Then

                    detect = line.Split("=")
                    ctrl1 = Controls.Find(detect(0), True)

                    If ctrl1.Count = 1 Then
                        ctrl1(0).Text = detect(1)
                    End If

                    If detect(0) = "erroroccurred" Then
                        erroroccurred = detect(1)
                    End If

                    If detect(0) = "rusure_1" Then
                        rusure_1 = detect(1)
                    End If

                    If detect(0) = "rusure_2" Then
                        rusure_2 = detect(1)
                    End If

                End If

            Next

        Catch ex As Exception

        End Try


        Try
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        Catch ex As Exception
        End Try

        Try
            Dim client As New WebClient
            Dim url As New TextBox
            Dim path As New TextBox
            Dim urltext As String = client.DownloadString("http://updates.example/download/amurl.txt")
            client.Dispose()
            url.Text = urltext
            path.Text = Application.StartupPath & "\" & "Xvirus Updater.exe"
            webclient1.DownloadFileAsync(New Uri(url.Text), path.Text)
        Catch ex As Exception
            MsgBox(erroroccurred, vbCritical)
            Me.Close()
        End Try

    End Sub

    Private Sub webclient1_DownloadFileCompleted1(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles webclient1.DownloadFileCompleted
        If e.Cancelled Then
            ' Cancelled by the user (Button1): the download has closed the partial file, which can
            ' now be removed; the program starts again.
            If IO.File.Exists(Application.StartupPath & "\" & "Xvirus Updater.exe") Then
                IO.File.Delete(Application.StartupPath & "\" & "Xvirus Updater.exe")
            End If
            ' A combined path: Mono takes the folder before the last "/" as the program's own, where
            ' it finds the program's libraries.
            Process.Start(IO.Path.Combine(Application.StartupPath, "Telvevik Anti-Malware.exe"))
            Me.Close()
            Return
        End If
        If e.Error IsNot Nothing Then
            MsgBox(erroroccurred, vbCritical)
            Me.Close()
            Return
        End If
        Process.Start(Application.StartupPath & "\" & "Xvirus Updater.exe", "-silentupdate")
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        webclient1.CancelAsync()
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim result As MsgBoxResult = MsgBox(rusure_2, vbYesNo, rusure_1)
        If result = MsgBoxResult.Yes Then
            ' The download still writes the file: webclient1_DownloadFileCompleted1 removes it once
            ' the cancelled download has closed it, starts the program and closes.
            webclient1.CancelAsync()
        End If
    End Sub
End Class
