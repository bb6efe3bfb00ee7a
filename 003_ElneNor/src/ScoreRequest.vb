<Serializable()>
Public Class StringTable
    Public Property ColumnNames As String()
    Public Property Values As List(Of String())
End Class

<Serializable()>
Public Class ScoreRequest
    Public Property Inputs As Dictionary(Of String, StringTable)
    Public Property GlobalParameters As Dictionary(Of String, String) = New Dictionary(Of String, String)
End Class
