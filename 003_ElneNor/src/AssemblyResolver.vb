Class AssemblyResolver
    Private Shared _resourceAssembly As System.Reflection.Assembly
    Private Shared _resourceNames() As String
    Private Shared Function ResolveResource(ByVal sender As Object, ByVal args As System.ResolveEventArgs) As System.Reflection.Assembly

        If _resourceNames Is Nothing Then

            Dim resourceStream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream(StringDecoder.Decode("", 5))

            If (resourceStream IsNot Nothing) Then
                Dim inflater As New System.IO.Compression.DeflateStream(New System.Security.Cryptography.CryptoStream(resourceStream, New System.Security.Cryptography.DESCryptoServiceProvider().CreateDecryptor(BitConverter.GetBytes(5241906697222739453UL), BitConverter.GetBytes(14044204387266377942UL)), System.Security.Cryptography.CryptoStreamMode.Read), System.IO.Compression.CompressionMode.Decompress)
                Dim buffer As New System.IO.MemoryStream()
                inflater.CopyTo(buffer)
                _resourceAssembly = System.Reflection.Assembly.Load(buffer.ToArray())

                _resourceNames = _resourceAssembly.GetManifestResourceNames()
            End If
        End If
        If (_resourceNames IsNot Nothing AndAlso System.Reflection.Assembly.GetExecutingAssembly Is args.RequestingAssembly) Then
            For i As Integer = 0 To _resourceNames.Length - 1
                If _resourceNames(i) = args.Name Then
                    Return _resourceAssembly
                End If
            Next
        End If
        Return Nothing
    End Function
    Friend Shared Sub HookResourceResolve()
        AddHandler System.AppDomain.CurrentDomain.ResourceResolve, AddressOf ResolveResource
    End Sub

End Class
