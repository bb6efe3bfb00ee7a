' Stands in for the JavaScriptSerializer of System.Web.Extensions, whose Mono build refuses the empty
' object keys that ElneNor's scoring requests and answers carry ("key is null, empty or not a
' string"). Only what the callers use: Serialize, DeserializeObject and Deserialize(Of Object);
' objects come back as Dictionary(Of String, Object), arrays as Object().
Imports System.Collections
Imports System.Globalization
Imports System.Text

Namespace Global.System.Web.Script.Serialization
    Friend Class JavaScriptSerializer
        Public Function Serialize(ByVal obj As Object) As String
            Dim sb As New StringBuilder()
            Write(sb, obj)
            Return sb.ToString()
        End Function

        Private Sub Write(ByVal sb As StringBuilder, ByVal obj As Object)
            If obj Is Nothing Then
                sb.Append("null")
            ElseIf TypeOf obj Is String Then
                sb.Append(""""c)
                For Each c As Char In CStr(obj)
                    Select Case c
                        Case """"c, "\"c : sb.Append("\"c).Append(c)
                        Case Else
                            If AscW(c) < 32 Then sb.Append("\u").Append(AscW(c).ToString("x4")) Else sb.Append(c)
                    End Select
                Next
                sb.Append(""""c)
            ElseIf TypeOf obj Is Boolean Then
                sb.Append(If(CBool(obj), "true", "false"))
            ElseIf TypeOf obj Is IConvertible AndAlso Not TypeOf obj Is Char Then
                ' Any IConvertible value other than a Boolean, a String or a Char, such as an enum
                ' or a DateTime, is written unquoted by Convert.ToString, so an enum comes out as
                ' its name; the library writes an enum as its number and a DateTime as a
                ' \/Date(ticks)\/ string.
                sb.Append(Convert.ToString(obj, CultureInfo.InvariantCulture))
            ElseIf TypeOf obj Is IDictionary Then
                Dim first As Boolean = True
                sb.Append("{"c)
                For Each entry As DictionaryEntry In CType(obj, IDictionary)
                    If Not first Then sb.Append(","c)
                    first = False
                    Write(sb, CStr(entry.Key))
                    sb.Append(":"c)
                    Write(sb, entry.Value)
                Next
                sb.Append("}"c)
            ElseIf TypeOf obj Is IEnumerable Then
                Dim first As Boolean = True
                sb.Append("["c)
                For Each item As Object In CType(obj, IEnumerable)
                    If Not first Then sb.Append(","c)
                    first = False
                    Write(sb, item)
                Next
                sb.Append("]"c)
            Else
                Dim values As New Generic.Dictionary(Of String, Object)
                For Each p As Reflection.PropertyInfo In obj.GetType().GetProperties()
                    If p.CanRead AndAlso p.GetIndexParameters().Length = 0 Then values(p.Name) = p.GetValue(obj, Nothing)
                Next
                Write(sb, values)
            End If
        End Sub

        ''' <summary>
        ''' This only casts what DeserializeObject returns, so a class type T fails here, whereas
        ''' the library builds a T and fills it from the parsed object's keys.
        ''' </summary>
        Public Function Deserialize(Of T)(ByVal input As String) As T
            Return CType(DeserializeObject(input), T)
        End Function

        ''' <summary>
        ''' No MaxJsonLength or RecursionLimit is checked here, unlike the library, which throws
        ''' once input passes its limits.
        ''' </summary>
        Public Function DeserializeObject(ByVal input As String) As Object
            Dim at As Integer = 0
            Dim value As Object = Read(input, at)
            Skip(input, at)
            If at < input.Length Then Throw New ArgumentException("Invalid JSON primitive at " & at)
            Return value
        End Function

        Private Shared Sub Skip(ByVal s As String, ByRef at As Integer)
            While at < s.Length AndAlso Char.IsWhiteSpace(s(at))
                at += 1
            End While
        End Sub

        Private Shared Sub Expect(ByVal s As String, ByRef at As Integer, ByVal c As Char)
            Skip(s, at)
            If at >= s.Length OrElse s(at) <> c Then Throw New ArgumentException("Expected '" & c & "' at " & at)
            at += 1
        End Sub

        Private Function Read(ByVal s As String, ByRef at As Integer) As Object
            Skip(s, at)
            If at >= s.Length Then Throw New ArgumentException("Unexpected end of JSON")
            Select Case s(at)
                Case "{"c
                    Dim obj As New Generic.Dictionary(Of String, Object)
                    at += 1
                    Skip(s, at)
                    If s(at) = "}"c Then
                        at += 1
                        Return obj
                    End If
                    Do
                        Skip(s, at)
                        Dim key As String = ReadString(s, at)
                        Expect(s, at, ":"c)
                        obj(key) = Read(s, at)
                        Skip(s, at)
                        at += 1
                        If s(at - 1) = "}"c Then Return obj
                        If s(at - 1) <> ","c Then Throw New ArgumentException("Expected ',' or '}' at " & at)
                    Loop
                Case "["c
                    Dim list As New ArrayList()
                    at += 1
                    Skip(s, at)
                    If s(at) = "]"c Then
                        at += 1
                        Return list.ToArray()
                    End If
                    Do
                        list.Add(Read(s, at))
                        Skip(s, at)
                        at += 1
                        If s(at - 1) = "]"c Then Return list.ToArray()
                        If s(at - 1) <> ","c Then Throw New ArgumentException("Expected ',' or ']' at " & at)
                    Loop
                Case """"c
                    Return ReadString(s, at)
                Case Else
                    Dim start As Integer = at
                    While at < s.Length AndAlso (",]} " & vbTab & vbCr & vbLf).IndexOf(s(at)) < 0
                        at += 1
                    End While
                    Dim word As String = s.Substring(start, at - start)
                    Select Case word
                        Case "null" : Return Nothing
                        Case "true" : Return True
                        Case "false" : Return False
                    End Select
                    Dim whole As Integer
                    ' A whole number outside the Integer range comes back as Decimal here, whereas
                    ' the library tries Long before Decimal.
                    If Integer.TryParse(word, NumberStyles.AllowLeadingSign, CultureInfo.InvariantCulture, whole) Then Return whole
                    Return Decimal.Parse(word, NumberStyles.Float, CultureInfo.InvariantCulture)
            End Select
        End Function

        Private Shared Function ReadString(ByVal s As String, ByRef at As Integer) As String
            Expect(s, at, """"c)
            Dim sb As New StringBuilder()
            While s(at) <> """"c
                If s(at) = "\"c Then
                    at += 1
                    Select Case s(at)
                        Case "n"c : sb.Append(vbLf)
                        Case "r"c : sb.Append(vbCr)
                        Case "t"c : sb.Append(vbTab)
                        Case "b"c : sb.Append(ChrW(8))
                        Case "f"c : sb.Append(ChrW(12))
                        Case "u"c
                            sb.Append(ChrW(Convert.ToInt32(s.Substring(at + 1, 4), 16)))
                            at += 4
                        Case Else : sb.Append(s(at))
                    End Select
                Else
                    sb.Append(s(at))
                End If
                at += 1
            End While
            at += 1
            Return sb.ToString()
        End Function
    End Class
End Namespace
