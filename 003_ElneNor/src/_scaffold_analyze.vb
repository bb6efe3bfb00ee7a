' TEMPORARY scaffold: delete when Analyze is written.
Partial Public Class ElneNor
    Public Function Analyze(path As String) As String
        Return path & "|||-1"
    End Function
End Class
