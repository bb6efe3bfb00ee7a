Imports System.Security.Cryptography

Partial Public Class ElneNor
    Implements IDisposable

    Private _resetEvent As Threading.ManualResetEvent
    ''' <summary>
    ''' DES-encrypts the UTF-8 bytes of plainText with the key's first eight characters and the IV
    ''' field, returning Base64; Decrypt reverses it with the same key and IV.
    ''' </summary>
    Private Function Encrypt(ByVal plainText As String) As String
        Try
            ' DES needs an eight-byte key, so the first eight characters must each encode as one
            ' UTF-8 byte.
            Dim keyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(key.Substring(0, 8))
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()
            Dim data As Byte() = System.Text.Encoding.UTF8.GetBytes(
                plainText)
            Dim output As New System.IO.MemoryStream()

            Dim cs As New System.Security.Cryptography.CryptoStream(output, des.CreateEncryptor(keyBytes, IV), Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(data, 0, data.Length)
            ' FlushFinalBlock writes the padded last block; without it the output would lack its
            ' final bytes.
            cs.FlushFinalBlock()
            Return Convert.ToBase64String(output.ToArray())
        Catch ex As Exception
            ' A key under eight characters throws: it is no empty cipher text.
            Throw
        End Try
    End Function

    Private Function Decrypt(ByVal cipherText As String) As String
        Try
            ' Each occurrence of StringDecoder.Decode("", 2) becomes Decode("", 5), the two
            ' strings Concat also places, before the text is read as Base64.
            cipherText = cipherText.Replace(StringDecoder.Decode("", 2), StringDecoder.Decode("", 5))
            Dim keyBytes As Byte() = System.Text.Encoding.UTF8.GetBytes(key.Substring(0, 8))
            Dim des As New System.Security.Cryptography.DESCryptoServiceProvider()

            Dim data As Byte() = System.Convert.FromBase64String(cipherText)
            Dim output As New System.IO.MemoryStream()
            Dim cs As New System.Security.Cryptography.CryptoStream(output, des.CreateDecryptor(keyBytes, IV), Security.Cryptography.CryptoStreamMode.Write)
            cs.Write(data, 0, data.Length)
            cs.FlushFinalBlock()
            Return System.Text.Encoding.UTF8.GetString(output.ToArray())
        Catch ex As Exception
            ' A corrupt cipher text or a key under eight characters throws: it is no empty text.
            Throw
        End Try
    End Function

#Region "IDisposable Support"
    ''' <summary>
    ''' Runs the managed clean-up and tells the garbage collector that no finalizer run is needed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    Private _disposed As Boolean

    Protected Overridable Sub Dispose(disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                _resetEvent.Close()
            End If

        End If
        ' Set on every call, so a second Dispose skips the clean-up and closes _resetEvent only
        ' once.
        _disposed = True
    End Sub
#End Region

    Protected key As String
    Protected IV As Byte()

    ''' <summary>
    ''' Returns Decode("", 5), the text, Decode("", 2), then the text again; with text "ab" the
    ''' result holds "ab" twice.
    ''' </summary>
    Private Shared Function Concat(ByVal text As String) As String
        Return StringDecoder.Decode("", 5) & text & StringDecoder.Decode("", 2) & text
    End Function
End Class
