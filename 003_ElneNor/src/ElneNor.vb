#Region "Imports"

Imports System.Data.SqlClient

#End Region

Partial Public Class ElneNor
    Implements IDisposable

#Region "Properties"

    Private _tableName As String   'Table Name

#End Region

#Region "Methods"


#Region "CheckKeyExistence"
    Private Function RecordExists(key As String, time As Long) As Boolean
        Try
            Dim exists As Boolean = False
            Using connection As New SqlConnection(StringDecoder.Decode("", 3)),
                 command As New SqlCommand("SELECT * FROM [" + _tableName + "] WHERE Key1=@Key1 AND Time=@Time", connection)
                connection.Open()
                command.Parameters.AddWithValue("@Key1", key)
                command.Parameters.AddWithValue("@Time", time)
                Dim reader As SqlDataReader = command.ExecuteReader()
                If reader.HasRows Then
                    exists = True
                Else
                    exists = False
                End If
                reader.Close()
            End Using
            Return exists
        Catch ex As Exception
            Return False
        End Try
    End Function
#End Region


#End Region

End Class
