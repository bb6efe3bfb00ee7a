Imports System.IO
Imports System.Net
Imports Xunit

' 003_ElneNor: Analyze scores a file through the configured scoring service.
Public Class ElneNorTests
    <Fact>
    Public Sub AnalyzeAnswersPathAndTheServiceScoreFourth()
        Dim data As String = Path.Combine(Folder, "stub-elnenor")
        Dim server As Process = StartStub(data)
        Try
            Dim text As String = Path.Combine(Folder, "plain.txt")
            File.WriteAllText(text, "just some readable words, nothing else" & vbLf)
            Dim program As String = Path.Combine(Folder, "random.exe")
            ' By the stub's scorer, these random bytes give byte entropy near 8, worth about 0.5,
            ' and the MZ header adds 0.3; with about 0.4 of the bytes printable, another 0.12
            ' brings the score to about 0.92, inside the 0.9 to 1 range asserted below.
            Dim bytes(4095) As Byte
            ' A fixed seed gives the same bytes, and so the same score, on every run.
            Call New Random(7).NextBytes(bytes)
            ' 0x4D and 0x5A are the letters M and Z, the executable header that Feature135 scores.
            bytes(0) = &H4D
            bytes(1) = &H5A
            File.WriteAllBytes(program, bytes)

            Dim first As String() = New ElneNor.ElneNor().Analyze(text).Split("|"c)
            Dim second As String() = New ElneNor.ElneNor().Analyze(program).Split("|"c)

            Assert.Equal(text, first(0))
            Dim low As Double = Double.Parse(first(3), Globalization.CultureInfo.InvariantCulture)
            Dim high As Double = Double.Parse(second(3), Globalization.CultureInfo.InvariantCulture)
            Assert.InRange(low, 0, 0.5)
            Assert.InRange(high, 0.9, 1)
            Dim request As String = File.ReadAllText(Path.Combine(data, "requests.log"))
            Assert.Contains("POST http://score.example/score", request)
        Finally
            ' Killing the server in Finally ends the stub process even when an assertion fails.
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub AnUnreachableServiceGivesANegativeScore()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
        Dim answer As String() = New ElneNor.ElneNor().Analyze(Path.Combine(Folder, "Tests.dll")).Split("|"c)
        Assert.True(Double.Parse(answer(3), Globalization.CultureInfo.InvariantCulture) < 0)
    End Sub

    <Fact>
    Public Sub AMissingFileIsNotDescribedByTheFileBefore()
        WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
        Dim elnenor As New ElneNor.ElneNor()
        ' A readable file is analysed first on the same instance, so the assertion checks that
        ' nothing from that call carries into the answer for the missing file.
        elnenor.Analyze(Path.Combine(Folder, "Tests.dll"))
        Dim missing As String = Path.Combine(Folder, "missing.exe")
        Assert.Equal({missing, "0", "0", "-1"}, elnenor.Analyze(missing).Split("|"c))
    End Sub
End Class
