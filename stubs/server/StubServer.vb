' Stand-in for the web services that Security calls (not the vendors' real servers): one small HTTP
' server on 127.0.0.1 that the programs reach through http_proxy=http://127.0.0.1:PORT.
'   StubServer.exe PORT DATAFOLDER
' GET  http://HOST/PATH                      serves DATAFOLDER/HOST/PATH (404 when missing)
' POST .../removelic.php, .../procscan.php   licence endpoints: recorded and always refused (403)
' POST cloud.scanservice.example/cloudscan.php  data=HASH -> "white,black" from DATAFOLDER/votes.txt, or "notfound"
' POST votes.example/submitvote.php          data=HASH&vote=block|safe -> counted in DATAFOLDER/votes.txt
' POST score.example/score                   ElneNor's scoring service: a plain scorer over the features sent
' Every request is appended to DATAFOLDER/requests.log as "METHOD URL BODY".
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports System.Web.Script.Serialization

''' <summary>
''' Accepts connections on loopback forever and serves each on a background thread, so one slow
''' client holds up no other. Serve parses the request line and headers by hand, reads exactly
''' Content-Length body bytes, and builds a full URL from the Host header when the request gives
''' only a path, before logging and dispatching it. The shared gate lock serialises both the log
''' appends and each read-modify-write of votes.txt, whose rows are hash, safe count, block count;
''' any vote other than "safe" counts as block. Each reply carries Content-Length and Connection:
''' close, and only status 200 is labelled OK.
''' </summary>
Module StubServer
    Private data As String
    Private ReadOnly gate As New Object

    Sub Main(args As String())
        data = Path.GetFullPath(args(1))
        Directory.CreateDirectory(data)
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(0) & " serving " & data)
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim t As New Thread(Sub() Serve(client))
            t.IsBackground = True
            t.Start()
        Loop
    End Sub

    Private Function ReadLine(s As Stream) As String
        Dim b As New List(Of Byte)
        Do
            Dim c As Integer = s.ReadByte()
            If c < 0 OrElse c = 10 Then Exit Do
            If c <> 13 Then b.Add(CByte(c))
        Loop
        Return Encoding.ASCII.GetString(b.ToArray())
    End Function

    Private Sub Serve(client As TcpClient)
        Try
            Using client
                Dim s As NetworkStream = client.GetStream()
                Dim request As String() = ReadLine(s).Split(" "c)
                Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Do
                    Dim h As String = ReadLine(s)
                    If h = "" Then Exit Do
                    Dim i As Integer = h.IndexOf(":"c)
                    If i > 0 Then headers(h.Substring(0, i).Trim()) = h.Substring(i + 1).Trim()
                Loop
                Dim body(-1) As Byte
                If headers.ContainsKey("Content-Length") Then
                    ReDim body(CInt(headers("Content-Length")) - 1)
                    Dim got As Integer = 0
                    While got < body.Length
                        Dim n As Integer = s.Read(body, got, body.Length - got)
                        If n <= 0 Then Exit While
                        got += n
                    End While
                End If
                Dim url As String = request(1)
                If Not url.StartsWith("http://") Then url = "http://" & headers("Host") & url
                Dim uri As New Uri(url)
                Dim text As String = Encoding.UTF8.GetString(body)
                SyncLock gate
                    File.AppendAllText(Path.Combine(data, "requests.log"), request(0) & " " & url & " " & text & vbLf)
                End SyncLock
                Dim status As Integer = 200
                Dim answer As Byte()
                If request(0) = "POST" Then
                    answer = Encoding.UTF8.GetBytes(Post(uri, text, headers, status))
                Else
                    Dim file As String = Path.Combine(data, uri.Host, Uri.UnescapeDataString(uri.AbsolutePath.TrimStart("/"c)))
                    If IO.File.Exists(file) Then
                        answer = IO.File.ReadAllBytes(file)
                    Else
                        status = 404
                        answer = Encoding.UTF8.GetBytes("not found")
                    End If
                End If
                Dim head As String = "HTTP/1.1 " & status & If(status = 200, " OK", " Error") & vbCrLf &
                    "Content-Length: " & answer.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
                Dim hb As Byte() = Encoding.ASCII.GetBytes(head)
                s.Write(hb, 0, hb.Length)
                s.Write(answer, 0, answer.Length)
                s.Flush()
            End Using
        Catch ex As Exception
            Console.WriteLine(ex.Message)
        End Try
    End Sub

    Private Function Form(text As String, key As String) As String
        For Each pair As String In text.Split("&"c)
            Dim kv As String() = pair.Split(New Char() {"="c}, 2)
            If kv.Length = 2 AndAlso kv(0) = key Then Return Uri.UnescapeDataString(kv(1).Replace("+", " "))
        Next
        Return ""
    End Function

    Private Function Post(uri As Uri, text As String, headers As Dictionary(Of String, String), ByRef status As Integer) As String
        Dim page As String = uri.AbsolutePath.ToLower()
        If page.EndsWith("/removelic.php") OrElse page.EndsWith("/procscan.php") Then
            status = 403
            Return "refused"
        End If
        If page.EndsWith("/cloudscan.php") OrElse page.EndsWith("/submitvote.php") Then
            SyncLock gate
                Dim votesFile As String = Path.Combine(data, "votes.txt")
                Dim votes As New List(Of String)
                If File.Exists(votesFile) Then votes.AddRange(File.ReadAllLines(votesFile))
                Dim hash As String = Form(text, "data")
                Dim row As Integer = votes.FindIndex(Function(v) v.StartsWith(hash & ","))
                If page.EndsWith("/cloudscan.php") Then
                    If row < 0 Then Return "notfound"
                    Return votes(row).Substring(hash.Length + 1)
                End If
                Dim counts As String() = If(row < 0, New String() {hash, "0", "0"}, votes(row).Split(","c))
                If Form(text, "vote") = "safe" Then counts(1) = CStr(CInt(counts(1)) + 1) Else counts(2) = CStr(CInt(counts(2)) + 1)
                If row < 0 Then votes.Add(String.Join(",", counts)) Else votes(row) = String.Join(",", counts)
                File.WriteAllLines(votesFile, votes)
                Return "ok"
            End SyncLock
        End If
        If page.EndsWith("/score") Then
            If Not headers.ContainsKey("Authorization") OrElse headers("Authorization").Trim() = "Bearer" Then
                status = 401
                Return "no key"
            End If
            Return Score(text)
        End If
        status = 404
        Return "not found"
    End Function

    ' A plain scorer in place of the scoring model: it weighs the file features that ElneNor.Analyze
    ' fills (Feature134 byte entropy 0..8, Feature135 executable header, Feature136 share of printable
    ' bytes) and answers in the nested shape RequestScore reads, the score at index 246 of the first row.
    Private Function Score(json As String) As String
        Dim serializer As New JavaScriptSerializer()
        Dim request As Object = serializer.DeserializeObject(json)
        Dim row As New List(Of Object)
        For Each table As KeyValuePair(Of String, Object) In CType(request("Inputs"), Dictionary(Of String, Object))
            row.AddRange(CType(CType(table.Value("Values"), Object())(0), Object()))
        Next
        Dim f = Function(i As Integer) Double.Parse(CStr(row(i)), Globalization.CultureInfo.InvariantCulture)
        Dim value As Double = 0.5 * Math.Min(f(134) / 8, 1) + 0.3 * f(135) + 0.2 * (1 - f(136))
        row.Add("0")
        row.Add(value.ToString("0.0000", Globalization.CultureInfo.InvariantCulture))
        Dim answer As New Dictionary(Of String, Object) From {{"", New Dictionary(Of String, Object) From {{"", New Dictionary(Of String, Object) From {{"", New Dictionary(Of String, Object) From {{"", New Object() {row.ToArray()}}}}}}}}}
        Return serializer.Serialize(answer)
    End Function
End Module
