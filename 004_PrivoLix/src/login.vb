Imports System.Text
Imports System.Security.Cryptography

Public Class login
    ''' <summary>
    ''' The area the caller asks for: "update", "scan", "shield", "license", "history" or "settings".
    ''' </summary>
    Public formw As String

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' The typed password goes through the same three steps as pass.vb (UTF-8 bytes, SHA-512,
        ' Base64) and is compared with the stored hash. A match grants the caller's area once; the
        ' caller reads its flag after this dialog closes and clears it again. A wrong password
        ' grants nothing, and the caller shows its access denied message.
        Dim encoding As New UTF8Encoding
        Dim sha As New SHA512CryptoServiceProvider
        Dim hash As Byte() = sha.ComputeHash(encoding.GetBytes(TextBox1.Text))
        Dim encoded As String = Convert.ToBase64String(hash)
        If encoded = My.Settings.password Then
            Select Case formw
                Case "update"
                    Form1.updallow = True
                Case "scan"
                    Form1.scanallow = True
                Case "shield"
                    Form1.procallow = True
                Case "license"
                    Form1.licenseallow = True
                Case "history"
                    Form1.histallow = True
                Case "settings"
                    Form1.settallow = True
            End Select
        End If
        Me.Close()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress
        ' Enter (character 13) runs the same check as the OK button.
        If Asc(e.KeyChar) = 13 Then
            Button1.PerformClick()
        End If
    End Sub

    Private Sub login_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' The dialog is kept and shown again by the next caller, so the typed password is cleared.
        TextBox1.Text = ""
    End Sub
End Class
