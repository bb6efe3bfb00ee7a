Imports System.Net
Imports System.ComponentModel
Imports System.IO

''' <summary>
''' Downloads a fresh updater into the program folder and runs it, while showing a small progress
''' form in the screen's bottom-right corner. On load it deletes any leftover updater and fills
''' control text and positions from the language file named in currentlng.dat. It then fetches the
''' download address from the update server and starts an asynchronous download. The completion
''' handler restarts the main program if the download was cancelled, shows an error if it failed, or
''' runs the updater with -silentupdate. The three message fields are set only by the language
''' parse, for the later message boxes.
''' </summary>
Public Class programupd
    ''' <summary>
    ''' Message for a failed address fetch or download; stays Nothing if the language section has no
    ''' erroroccurred key.
    ''' </summary>
    Dim erroroccurred As String
    ''' <summary>
    ''' Title and prompt of the cancel confirmation in Button1_Click.
    ''' </summary>
    Dim rusure_1 As String
    Dim rusure_2 As String
    ''' <summary>
    ''' WithEvents binds DownloadFileCompleted to the handler below; the same instance is cancelled
    ''' by the buttons.
    ''' </summary>
    Private WithEvents webclient1 As New WebClient

    Private Sub programupd_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'this will delete an old installation files
        If IO.File.Exists(Application.StartupPath & "\" & "Xvirus Updater.exe") Then
            ' Removes an updater left by an earlier run before a new copy is written to the same
            ' path.
            IO.File.Delete(Application.StartupPath & "\" & "Xvirus Updater.exe")
        End If

        ' Neither this read nor the language file read is inside a Try, so both files must exist
        ' for the form to load.
        Dim readcurrentlng As New StreamReader(Application.StartupPath & "\" & "currentlng.dat")
        ' The language name, without the whitespace or line end around it, names the language file.
        Dim currentlngtext As String = readcurrentlng.ReadToEnd().Trim()
        readcurrentlng.Close()

        Dim readlng As New StreamReader(Application.StartupPath & "\" & "language" & "\" & currentlngtext & ".lng")
        Dim srcontent As String = readlng.ReadToEnd()
        readlng.Close()

        Dim placement As String = Nothing
        Dim checkFlag As String = Nothing
        Dim parts() As String = Nothing
        Dim ctrl() As Control = Nothing
        Dim coords() As String = Nothing
        Dim ctrl1() As Control = Nothing


        Try
            ' Any exception in a malformed line ends the whole parse silently, and settings
            ' already applied are kept.
            For Each line As String In srcontent.Split(vbCrLf)
                line = line.Trim().Replace("\n", vbCrLf)

                ' Blank lines are skipped so that they cannot reset the section flags.
                If line.Length = 0 Then Continue For

                ' Any header containing the form name opens the text section, except exactly
                ' "[programupd_placement]", which opens the placement section and closes the text
                ' one; any other header closes both. The header line itself has no "=", so it
                ' matches no control.
                If checkFlag <> 1 Then
                    If line.Contains("[") Then
                        If line.Contains(Name) Then
                            checkFlag = 1
                        Else
                            checkFlag = 0
                        End If
                    Else
                        checkFlag = 0
                    End If
                End If

                If placement <> 1 Then

                    If line.Contains("[") Then
                        If line = "[" & Name & "_" & "placement" & "]" Then
                            placement = 1
                            checkFlag = 0

                        Else
                            placement = 0
                        End If
                    Else
                        placement = 0
                    End If

                End If

                If line.Contains("[") Then
                    If line.Contains(Name) Then
                        checkFlag = 1
                    Else
                        checkFlag = 0
                    End If
                End If

                If line.Contains("[") Then
                    If line = "[" & Name & "_" & "placement" & "]" Then
                        placement = 1
                        checkFlag = 0
                    Else
                        placement = 0
                    End If
                End If

                If placement = 1 Then
                    If line <> "[" & Name & "_" & "placement" & "]" Then
                        ' For "Label1=10,20", Label1 moves to (10, 20); only a single match found
                        ' anywhere in the form's child controls is moved.
                        parts = line.Split("=")
                        ctrl = Controls.Find(parts(0), True)
                        coords = parts(1).Split(",")
                        If ctrl.Count = 1 Then
                            ctrl(0).Location = New Point(coords(0), coords(1))
                        End If
                    End If

                End If

                If checkFlag = 1 Then

                    ' Only the text before and after the first "=" is used, so "A=b=c" sets A to
                    ' "b".
                    parts = line.Split("=")
                    ctrl1 = Controls.Find(parts(0), True)

                    If ctrl1.Count = 1 Then
                        ctrl1(0).Text = parts(1)
                    End If

                    ' These keys name fields, not controls, so they are picked up here instead of
                    ' through Controls.Find.
                    If parts(0) = "erroroccurred" Then
                        erroroccurred = parts(1)
                    End If

                    If parts(0) = "rusure_1" Then
                        rusure_1 = parts(1)
                    End If

                    If parts(0) = "rusure_2" Then
                        rusure_2 = parts(1)
                    End If

                End If

            Next

        Catch ex As Exception

        End Try


        Try
            ' Example: with a 1920x1040 working area and a 400x150 form, the form goes to (1520,
            ' 890).
            Me.Location = New Point(Screen.PrimaryScreen.WorkingArea.Width - Me.Width, Screen.PrimaryScreen.WorkingArea.Height - Me.Height)
        Catch ex As Exception
        End Try

        Try
            Dim client As New WebClient
            ' This synchronous fetch blocks the load; an invalid address makes New Uri throw into
            ' the Catch.
            Dim urltext As String = client.DownloadString("http://updates.example/download/amurl.txt")
            client.Dispose()
            ' Load returns and the form shows while the file downloads; the result arrives in
            ' webclient1_DownloadFileCompleted.
            webclient1.DownloadFileAsync(New Uri(urltext), Application.StartupPath & "\" & "Xvirus Updater.exe")
        Catch ex As Exception
            MsgBox(erroroccurred, vbCritical)
            Me.Close()
        End Try

    End Sub

    Private Sub webclient1_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles webclient1.DownloadFileCompleted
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
        ' On success, the new updater runs with -silentupdate and this form closes.
        Process.Start(Application.StartupPath & "\" & "Xvirus Updater.exe", "-silentupdate")
        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs)
        webclient1.CancelAsync()
        Me.Close()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Answering No leaves the download running.
        Dim result As MsgBoxResult = MsgBox(rusure_2, vbYesNo, rusure_1)
        If result = MsgBoxResult.Yes Then
            ' The download still writes the file: webclient1_DownloadFileCompleted removes it once
            ' the cancelled download has closed it, starts the program and closes.
            webclient1.CancelAsync()
        End If
    End Sub
End Class
