Public Class Buypro
    ''' <summary>
    ''' Opens the vendor's purchase page in the default browser. Pro is turned on only by a
    ''' licence, never from this form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Try
            Process.Start("http://www.telvevik.example/buy")
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
