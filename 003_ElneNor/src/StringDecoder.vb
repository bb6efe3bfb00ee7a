Class StringDecoder
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
    Friend Shared Function Decode(ByVal text As String, ByVal offset As Integer) As String
        Dim seed As Integer = 1847366079 + offset
        Dim chars() As Char = text.ToCharArray
        For i As Integer = 0 To chars.Length - 1
            Dim code As Integer = AscW(chars(i))
            chars(i) = ChrW(((((code And &HFF) Xor seed) << 8) Or (((code >> 8) Xor (seed + 1)) And &HFF)) And &HFFFF)
            seed += 2
        Next
        Return String.Intern(New String(chars))
    End Function
End Class
