Imports System.Configuration
Imports System.IO

Partial Public Class ElneNor
    Implements IDisposable

#Region "Analyze"
    ''' <summary>
    ''' Scores a program file through the scoring service. The answer is "path|size|entropy|score":
    ''' the score (0..1) fourth, or -1 when the service gives no answer. The service's address and
    ''' key come from the program's configuration (ElneNor.ScoreUri, ElneNor.ApiKey).
    ''' </summary>
    Public Function Analyze(ByVal path As String) As String
        Dim score As Object = -1
        ' A file that can't be read is described as empty, not by the file asked about before.
        Feature133 = 0 : Feature134 = 0 : Feature135 = 0 : Feature136 = 0
        Try
            Dim bytes As Byte() = File.ReadAllBytes(path)
            Dim counts(255) As Long
            Dim printable As Long = 0
            For Each b As Byte In bytes
                counts(b) += 1
                If (b >= 32 AndAlso b < 127) OrElse b = 9 OrElse b = 10 OrElse b = 13 Then printable += 1
            Next
            Dim entropy As Double = 0
            For Each c As Long In counts
                If c > 0 Then entropy -= c / bytes.Length * Math.Log(c / bytes.Length, 2)
            Next
            Feature133 = bytes.Length
            Feature134 = Math.Round(entropy, 4)
            Feature135 = If(bytes.Length > 1 AndAlso bytes(0) = &H4D AndAlso bytes(1) = &H5A, 1, 0)
            Feature136 = If(bytes.Length = 0, 1, Math.Round(printable / bytes.Length, 4))
            score = RequestScore(ConfigurationManager.AppSettings("ElneNor.ApiKey"), ConfigurationManager.AppSettings("ElneNor.ScoreUri"))
        Catch ex As Exception
        End Try
        Return path & "|" & Feature133 & "|" & Feature134 & "|" & CDbl(score).ToString(Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

End Class
