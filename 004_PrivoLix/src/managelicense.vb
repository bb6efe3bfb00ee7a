Public Class managelicense
    Private Sub managelicense_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The key and its expiry date as stored; Form1's Timer5 ends Pro when protime has passed.
        Label3.Text = My.Settings.license
        Label5.Text = My.Settings.protime
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
