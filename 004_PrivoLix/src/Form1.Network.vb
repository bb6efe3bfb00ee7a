Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Pro firewall's thread (started by netwload). While the network guard and the firewall
    ''' are both on, a running program whose path is in blocklist is kept off the network by ending
    ''' it; blockedfire and firecount record it and fwsound plays the alert.
    ''' </summary>
    Private Sub firewallengine()
        While True
            If My.Settings.netguard = True And My.Settings.firewall = True Then
                Try
                    Dim objw = GetObject("winmgmts:\\.\root\cimv2")
                    Dim o = objw.ExecQuery("Select * from Win32_Process ")
                    For Each pname In o
                        Try
                            Dim path As String = pname.ExecutablePath.ToString
                            If Not path = "" Then
                                If blocklist.Contains(path) Then
                                    Process.GetProcessById(pname.Processid).Kill()
                                    blockedfire = True
                                    firecount = firecount + 1
                                    If My.Settings.fwsound = True Then
                                        My.Computer.Audio.Play(My.Resources.telvevik_alert, AudioPlayMode.Background)
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                Catch ex As Exception

                End Try
                Thread.Sleep(1000)
            Else
                Thread.Sleep(5000)
            End If
        End While
    End Sub

    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        ' Written like Button18 and Button19: the button text is the state.
        If Button12.Text = Enable Then
            Button12.Text = Disabled

            Button12.FlatAppearance.BorderColor = Color.FromArgb(226, 63, 63)
            Panel36.BackColor = Color.FromArgb(226, 63, 63)
            My.Settings.netguard = False

        Else
            My.Settings.netguard = True
            Button12.Text = Enable
            Button12.FlatAppearance.BorderColor = Color.FromArgb(28, 147, 64)
            Panel36.BackColor = Color.FromArgb(28, 147, 64)

        End If
        ' Runs after either toggle, so it sees the updated netguard value.
        actioncentercheck()
    End Sub

End Class
