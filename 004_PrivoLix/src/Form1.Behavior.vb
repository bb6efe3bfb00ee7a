Imports System.IO
Imports System.Net
Imports System.Security.Cryptography
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs forever on its own thread, every 2 seconds while the file guard or the behaviour guard
    ''' is on and every 5 seconds otherwise, judging running programs and startup entries. behdb and
    ''' localwhitelist hold paths already decided or trusted, so a path settled once is passed over
    ''' afterwards and only new ones are hashed, looked up and reported. Reports go through the
    ''' show...alert methods with automode off; with it on, some verdicts call delab and others are
    ''' only recorded.
    ''' </summary>
    Private Sub behaviorthread()
        ' The programs' IDs at the last look: the guards look again when one starts or ends, also
        ' where their count stays the same.
        Dim pids As String = ""
        While True
            ' Each setting is read afresh on every pass, so a changed setting takes effect by the
            ' next pass.
            If My.Settings.fileguard = True Or My.Settings.behguard = True Then
                ' WMI's Win32_Process class lists the processes with their ID, name, executable
                ' path and command line, which the loop below reads late-bound.
                Dim objWMIService = GetObject("winmgmts:\\.\root\cimv2")
                Dim svcSet = objWMIService.ExecQuery("Select * from Win32_Process ")
                Dim ids As String = ""
                For Each objItem In svcSet
                    ' Each ID is followed by a space, e.g. "4 112 980 ", and the whole string is
                    ' compared with the last pass.
                    ids = ids & objItem.Processid & " "
                Next
                ' pcount is a field kept across passes; with an unchanged list the per-process
                ' checks are skipped, while the startup-key checks below still run.
                If Not svcSet.count = pcount Or Not ids = pids Then
                    pcount = svcSet.count
                    pids = ids
                    ' From here a failing statement is skipped and the next one runs, so one
                    ' unreadable process doesn't end the thread; Err.Number is what the checks
                    ' below test.
                    On Error Resume Next
                    For Each objItem In svcSet
                        Dim path As String = objItem.ExecutablePath.ToString
                        If Not path = "" Then
                            If My.Settings.fileguard = True Then
                                ' The file guard takes each new, untrusted path once: rtpdb
                                ' remembers it so it isn't added again, and it is also added to
                                ' rtpfs.
                                If Not localwhitelist.Contains(path) Then
                                    If Not rtpdb.Contains(path) Then
                                        rtpdb.Add(path)
                                        rtpfs.Add(path)

                                    End If
                                End If
                            End If
                            ' The behaviour guard's checks are independent of the file guard
                            ' above; both can act on the same path.
                            If My.Settings.behguard = True Then
                                If My.Settings.bgscript = True Then
                                    ' Only wscript.exe processes are looked at here, and their
                                    ' script, not the host, is the file judged.
                                    If objItem.name = "wscript.exe" Then
                                        Dim argl As String = objItem.CommandLine
                                        ' The script is the first argument after the host.
                                        Dim isv As String() = scriptargs(argl)
                                        If Not localwhitelist.Contains(isv(1)) Then
                                            If Not behdb.Contains(isv(1)) Then

                                                Dim finfo As FileInfo = My.Computer.FileSystem.GetFileInfo(isv(1))
                                                ' A script created within the last 24 hours is
                                                ' recorded in behdb, so it is reported only once;
                                                ' with automode off the user is also alerted with
                                                ' the process ID.
                                                If finfo.CreationTime > DateTime.Now.AddDays(-1) Then
                                                    If My.Settings.automode = False Then
                                                        behdb.Add(isv(1))
                                                        showscriptalert(isv(1), objItem.Processid)
                                                    Else
                                                        behdb.Add(isv(1))
                                                    End If

                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' The running program itself is judged from here, unless it is
                                ' already trusted or decided.
                                If Not localwhitelist.Contains(path) Then
                                    If Not behdb.Contains(path) Then
                                        ' A program whose file can't be read, or whose cloud reply can't be read,
                                        ' is left (Err.Number) instead of being judged with no hash or reply.
                                        Err.Clear()
                                        ' The hash is written as upper-case hex, two digits per
                                        ' byte: 16 bytes give 32 characters, the form whitelist is
                                        ' searched with.
                                        Dim md5 As New MD5CryptoServiceProvider
                                        ' Opened for reading while others may read too, with an
                                        ' 8192-byte buffer; a failure here leaves Err.Number set
                                        ' for the test below.
                                        Dim filed As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                                        md5.ComputeHash(filed)
                                        Dim hash As Byte() = md5.Hash
                                        Dim sb As New StringBuilder
                                        For Each hashByte As Byte In hash
                                            sb.Append(String.Format("{0:X2}", hashByte))
                                        Next
                                        filed.Close()
                                        ' Continue For moves to the next process without recording
                                        ' the path, so it is tried again the next time the list
                                        ' changes.
                                        If Err.Number <> 0 Then
                                            Continue For
                                        End If
                                        If Not sb.ToString = "00" Then
                                            ' A hash found in whitelist trusts the path: it joins
                                            ' localwhitelist, is appended to localwhitelist.xdb in
                                            ' the startup folder and is marked decided in behdb.
                                            If whitelist.Contains(sb.ToString) Then
                                                localwhitelist.Add(path)
                                                ' The file is opened for appending and closed at
                                                ' once, so each trusted path is written as its own
                                                ' line as soon as it is trusted.
                                                Dim localwhlist As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                                                localwhlist.WriteLine(path)
                                                localwhlist.Close()
                                                behdb.Add(path)
                                            End If
                                        End If

                                        ' The bgcloud checks below don't test localwhitelist
                                        ' again, except before the Analyze step.
                                        If My.Settings.bgcloud = True Then
                                            Dim infoReader As System.IO.FileInfo
                                            infoReader = My.Computer.FileSystem.GetFileInfo(path)

                                            Dim ft As FileAttributes = infoReader.Attributes
                                            ' A hidden program file is recorded in behdb and, with
                                            ' automode off, reported through showhidalert.
                                            If (ft And FileAttributes.Hidden) > 0 Then
                                                If My.Settings.automode = False Then
                                                    showhidalert(path, objItem.Processid)
                                                    behdb.Add(path)
                                                Else
                                                    behdb.Add(path)
                                                End If
                                            End If
                                            If My.Settings.automode = False Then
                                                ' At the High level, when inwindows(path) is False,
                                                ' a program whose getfilenameonlywithnoext name ends
                                                ' in one of these document, media, web or .tmp
                                                ' extensions is recorded and reported.
                                                If My.Settings.fghlevel = "High" Then
                                                    Dim path1 As String = getfilenameonlywithnoext(path).ToLower

                                                    If inwindows(path) = False Then
                                                        If path1.EndsWith(".pdf") Or path1.EndsWith(".doc") Or path1.EndsWith(".mp3") Or path1.EndsWith(".mp4") Or path1.EndsWith(".png") Or path1.EndsWith(".docx") Or path1.EndsWith(".jpg") Or path1.EndsWith(".gif") Or path1.EndsWith(".tmp") Or path1.EndsWith(".html") Or path1.EndsWith(".php") Then
                                                            behdb.Add(path)
                                                            showsmartalert(path, objItem.Processid)
                                                        End If
                                                    End If
                                                End If
                                            End If

                                            Dim size As New FileInfo(path)
                                            Dim a As String = size.Length.ToString
                                            Dim size1 As Double = CDbl(a)
                                            ' 10485760 bytes is 10 × 1024 × 1024, so larger files
                                            ' skip the level count, the cloud lookup and Analyze.
                                            If size1 < 10485760 Then
                                                ' Only files for which checkfile returns False are
                                                ' scored further.
                                                If checkfile(path) = False Then

                                                    ' level is set to 0 for each file before its points
                                                    ' are added.
                                                    level = 0
                                                    Dim fvi As FileVersionInfo
                                                    fvi = FileVersionInfo.GetVersionInfo(path)
                                                    ' A blank CompanyName and one missing from complist
                                                    ' both add 2.
                                                    If fvi.CompanyName = "" Then
                                                        level = CDbl(level) + 2
                                                    Else
                                                        If Not complist.Contains(fvi.CompanyName) Then
                                                            level = CDbl(level) + 2

                                                        End If
                                                    End If
                                                    ' infoReader still holds the file information read
                                                    ' at the start of the cloud checks.
                                                    If infoReader.CreationTime > DateTime.Now.AddDays(-4) Then
                                                        level = CDbl(level) + 1
                                                    End If
                                                    ' Only the full sum 3 passes: an unknown-company
                                                    ' file ten days old scores 2 and is not looked up,
                                                    ' while one made yesterday scores 3 and is.
                                                    If level > 2 Then
                                                        ' Cleared so that a failure in the upload or in
                                                        ' reading the reply shows in Err.Number.
                                                        Err.Clear()
                                                        Dim req As WebClient = New WebClient
                                                        req.Headers("content-type") = "application/x-www-form-urlencoded"
                                                        req.UseDefaultCredentials = False

                                                        ' The MD5 hex is posted form-encoded as data=<hash>;
                                                        ' the reply is "notfound" or two counts,
                                                        ' "white,black".
                                                        Dim values As String = req.UploadString("http://cloud.scanservice.example/cloudscan.php", "data=" & sb.ToString)
                                                        If Not values.ToLower = "notfound" Then
                                                            Dim words As String() = values.Split(New Char() {","c})
                                                            Dim white As Integer = words(0)
                                                            Dim black As Integer = words(1)
                                                            ' score = white − black: "5,1" gives 4, above 1, so
                                                            ' the path is trusted; "0,3" gives −3, below −1, so
                                                            ' it goes to delab in automode or is reported; −1 to
                                                            ' 1 leaves it undecided.
                                                            Dim score As Integer = white - black
                                                            ' A reply with one field or with non-numbers raises
                                                            ' an error that Resume Next skips; Err.Number then
                                                            ' sends the loop to the next process without acting.
                                                            If Err.Number <> 0 Then
                                                                Continue For
                                                            End If
                                                            If score > 1 Then

                                                                behdb.Add(path)
                                                                ' A path the cloud trusts is recorded in memory
                                                                ' only, not written to localwhitelist.xdb.
                                                                localwhitelist.Add(path)
                                                            Else
                                                                If score < -1 Then
                                                                    If My.Settings.automode = True Then
                                                                        ' In automode the path goes straight to delab with
                                                                        ' "Clean"; with automode off it is reported by
                                                                        ' showsmartalertcloud with the process ID.
                                                                        delab(path, "Clean")
                                                                    Else

                                                                        behdb.Add(path)
                                                                        showsmartalertcloud(path, objItem.Processid)
                                                                    End If

                                                                End If
                                                            End If
                                                        Else
                                                            ' A hash the cloud has never seen is reported with
                                                            ' automode off and left alone with it on.
                                                            If My.Settings.automode = False Then
                                                                behdb.Add(path)
                                                                showsmartalert(path, objItem.Processid)
                                                            End If
                                                        End If
                                                    End If
                                                    ' Files created within the last two days that are
                                                    ' still neither trusted nor decided go to Analyze,
                                                    ' whose answer is "path|size|entropy|score" with the
                                                    ' score as field 3.
                                                    If infoReader.CreationTime > DateTime.Now.AddDays(-2) Then
                                                        If Not localwhitelist.Contains(path) Then
                                                            If Not behdb.Contains(path) Then

                                                                ' -1 stays when Analyze gives fewer than four
                                                                ' fields, so the score checks below are skipped.
                                                                ElneNorComposite = -1
                                                                ' Analyze reads the whole file and calls the scoring
                                                                ' service, so this step waits on the network.
                                                                Dim res As String() = results.Analyze(path).Split(New Char() {"|"c})
                                                                If res.Length > 3 Then
                                                                    ElneNorComposite = CDbl(res(3))
                                                                End If
                                                                ' Above 0.9 the path goes to delab in automode or is
                                                                ' reported; below 0.5 it is trusted; above 0.7 up to
                                                                ' 0.9 it is reported with automode off; 0.5 to 0.7
                                                                ' is left alone. E.g. 0.95 is removed, 0.8 reported,
                                                                ' 0.6 untouched. A −1 keeps the path out of behdb,
                                                                ' so it is analysed again the next time the process
                                                                ' list changes.
                                                                If (ElneNorComposite < 0) = False Then
                                                                    If ElneNorComposite > 0.9 Then
                                                                        If My.Settings.automode = True Then
                                                                            delab(path, "Clean")
                                                                        Else
                                                                            behdb.Add(path)
                                                                            showsmartalertcloud(path, objItem.Processid)
                                                                        End If

                                                                    Else
                                                                        If ElneNorComposite < 0.5 Then
                                                                            behdb.Add(path)
                                                                            ' A low score trusts the path in memory, like a
                                                                            ' trusted cloud count.
                                                                            localwhitelist.Add(path)

                                                                        Else
                                                                            If ElneNorComposite > 0.7 Then
                                                                                If My.Settings.automode = False Then
                                                                                    behdb.Add(path)
                                                                                    showsmartalert(path, objItem.Processid)
                                                                                End If
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If

                                                        End If

                                                    End If

                                                End If
                                            End If


                                        End If

                                    End If

                                End If

                            End If

                        End If

                    Next
                End If
                ' The startup-entry guard is reached on every pass, also when the process list
                ' hasn't changed, but acts only with automode off and while startupalertb is
                ' False; a shown alert sets it True, which keeps later passes out of this block
                ' while it stays so.
                If My.Settings.behguard = True Then
                    If My.Settings.bgstartup = True Then
                        If My.Settings.automode = False Then
                            If startupalertb = False Then
                                'Registry Runs
                                If My.Settings.automode = False Then
                                    ' The four keys, machine Run, user Run, machine RunOnce and
                                    ' user RunOnce, are handled alike, each with its own snapshot
                                    ' (rcount, r2count, r3count, r4count) and key number "1" to
                                    ' "4" passed to showstartalert. They are opened for writing; a
                                    ' key that doesn't open comes back Nothing and is skipped.
                                    Dim runsKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                                    If runsKey Is Nothing Then
                                    Else
                                        ' runentries gives the key's name=value list; a list
                                        ' differing from the stored one triggers a review of all
                                        ' entries, and storing it first means each change is
                                        ' reviewed once.
                                        If Not rcount = runentries(runsKey) Then

                                            rcount = runentries(runsKey)
                                            Dim i As Integer
                                            ' ValueCount and GetValueNames(i) index the same
                                            ' values, so i walks each entry in turn.
                                            For i = 0 To runsKey.ValueCount - 1
                                                Dim value As String = runsKey.GetValue(runsKey.GetValueNames(i), "").ToString
                                                ' The command is cut to a path: quotes removed, then
                                                ' everything from the first "/" dropped, so
                                                ' "C:\App\a.exe" /min keeps only the part before
                                                ' /min.
                                                If value.Contains("""") Then
                                                    value = value.Replace("""", "")
                                                End If
                                                If value.Contains("/") Then
                                                    Dim v As String() = value.Split("/"c)
                                                    value = v(0)
                                                End If

                                                ' Already trusted or decided paths are passed over,
                                                ' and every branch below records the path in behdb,
                                                ' so each entry is raised at most once.
                                                If Not localwhitelist.Contains(value) Then
                                                    If Not behdb.Contains(value) Then

                                                        ' An existing file is hashed like a running program;
                                                        ' an unknown hash raises an alert, a known one
                                                        ' trusts the path in localwhitelist and
                                                        ' localwhitelist.xdb.
                                                        If File.Exists(value) Then
                                                            Dim md5 As New MD5CryptoServiceProvider
                                                            Dim filed As New FileStream(value, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

                                                            md5.ComputeHash(filed)
                                                            Dim hash As Byte() = md5.Hash
                                                            Dim sb As New StringBuilder
                                                            For Each hashByte As Byte In hash
                                                                sb.Append(String.Format("{0:X2}", hashByte))
                                                            Next
                                                            filed.Close()
                                                            If Not whitelist.Contains(sb.ToString) Then
                                                                ' The alert gets the raw command, the key number "1"
                                                                ' and the value name; startupalertb then keeps the
                                                                ' guard from rereading the keys.
                                                                startupalertb = True
                                                                behdb.Add(value)
                                                                showstartalert(runsKey.GetValue(runsKey.GetValueNames.GetValue(i)), "1", runsKey.GetValueNames(i))
                                                            Else

                                                                ' A whitelisted hash trusts the cleaned path in
                                                                ' memory and in localwhitelist.xdb.
                                                                localwhitelist.Add(value)
                                                                'Backup Whitelist in txt file
                                                                Dim Logs4 As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                                                                Logs4.WriteLine(value)
                                                                Logs4.Close()
                                                                behdb.Add(value)
                                                            End If
                                                        Else
                                                            ' A command whose path doesn't exist as a file is
                                                            ' reported too.
                                                            startupalertb = True
                                                            showstartalert(runsKey.GetValue(runsKey.GetValueNames.GetValue(i)), "1", runsKey.GetValueNames(i))

                                                            behdb.Add(value)
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        ' Closed on every pass to release the registry handle
                                        ' before the next key is opened.
                                        runsKey.Close()

                                    End If
                                    ' The user Run key repeats the same steps, with "2" as its key
                                    ' number.
                                    Dim runsKey2 As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True)
                                    If runsKey2 Is Nothing Then
                                    Else
                                        ' As above, a changed name=value list, not only a changed
                                        ' count, starts the review.
                                        If Not r2count = runentries(runsKey2) Then

                                            r2count = runentries(runsKey2)
                                            Dim i As Integer
                                            For i = 0 To runsKey2.ValueCount - 1
                                                Dim value As String = runsKey2.GetValue(runsKey2.GetValueNames(i), "").ToString

                                                If value.Contains("""") Then
                                                    value = value.Replace("""", "")

                                                End If
                                                If value.Contains("/") Then
                                                    Dim v As String() = value.Split("/"c)
                                                    value = v(0)

                                                End If

                                                If Not localwhitelist.Contains(value) Then
                                                    If Not behdb.Contains(value) Then
                                                        If My.Settings.automode = False Then

                                                            If File.Exists(value) Then
                                                                Dim md5 As New MD5CryptoServiceProvider
                                                                Dim filed As New FileStream(value, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

                                                                md5.ComputeHash(filed)
                                                                Dim hash As Byte() = md5.Hash
                                                                Dim sb As New StringBuilder
                                                                For Each hashByte As Byte In hash
                                                                    sb.Append(String.Format("{0:X2}", hashByte))
                                                                Next
                                                                filed.Close()
                                                                If Not whitelist.Contains(sb.ToString) Then
                                                                    startupalertb = True
                                                                    showstartalert(runsKey2.GetValue(runsKey2.GetValueNames.GetValue(i)), "2", runsKey2.GetValueNames(i))
                                                                    behdb.Add(value)
                                                                Else
                                                                    localwhitelist.Add(value)
                                                                    'Backup Whitelist in txt file
                                                                    Dim Logs4 As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                                                                    Logs4.WriteLine(value)
                                                                    Logs4.Close()
                                                                    behdb.Add(value)
                                                                End If
                                                            Else
                                                                startupalertb = True
                                                                showstartalert(runsKey2.GetValue(runsKey2.GetValueNames.GetValue(i)), "2", runsKey2.GetValueNames(i))

                                                                behdb.Add(value)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        runsKey2.Close()

                                    End If
                                    ' Machine RunOnce, key number "3", handled as above.
                                    Dim runsKey3 As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", True)
                                    If runsKey3 Is Nothing Then
                                    Else
                                        If Not r3count = runentries(runsKey3) Then

                                            r3count = runentries(runsKey3)
                                            Dim i As Integer

                                            For i = 0 To runsKey3.ValueCount - 1
                                                Dim value As String = runsKey3.GetValue(runsKey3.GetValueNames(i), "").ToString

                                                If value.Contains("""") Then
                                                    value = value.Replace("""", "")

                                                End If
                                                If value.Contains("/") Then
                                                    Dim v As String() = value.Split("/"c)
                                                    value = v(0)

                                                End If

                                                If Not localwhitelist.Contains(value) Then
                                                    If Not behdb.Contains(value) Then
                                                        If My.Settings.automode = False Then

                                                            If File.Exists(value) Then
                                                                Dim md5 As New MD5CryptoServiceProvider
                                                                Dim filed As New FileStream(value, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

                                                                md5.ComputeHash(filed)
                                                                Dim hash As Byte() = md5.Hash
                                                                Dim sb As New StringBuilder
                                                                For Each hashByte As Byte In hash
                                                                    sb.Append(String.Format("{0:X2}", hashByte))
                                                                Next
                                                                filed.Close()
                                                                If Not whitelist.Contains(sb.ToString) Then
                                                                    startupalertb = True
                                                                    showstartalert(runsKey3.GetValue(runsKey3.GetValueNames.GetValue(i)), "3", runsKey3.GetValueNames(i))
                                                                    behdb.Add(value)
                                                                Else
                                                                    localwhitelist.Add(value)

                                                                    Dim Logs6 As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                                                                    Logs6.WriteLine(value)
                                                                    Logs6.Close()
                                                                    behdb.Add(value)
                                                                End If
                                                            Else
                                                                startupalertb = True
                                                                showstartalert(runsKey3.GetValue(runsKey3.GetValueNames.GetValue(i)), "3", runsKey3.GetValueNames(i))


                                                                behdb.Add(value)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next

                                        End If
                                        runsKey3.Close()

                                    End If
                                    ' User RunOnce, key number "4", handled as above.
                                    Dim runsKey4 As RegistryKey = Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\RunOnce", True)
                                    If runsKey4 Is Nothing Then

                                    Else
                                        If Not r4count = runentries(runsKey4) Then

                                            r4count = runentries(runsKey4)
                                            Dim i As Integer
                                            For i = 0 To runsKey4.ValueCount - 1
                                                Dim value As String = runsKey4.GetValue(runsKey4.GetValueNames(i), "").ToString

                                                If value.Contains("""") Then
                                                    value = value.Replace("""", "")

                                                End If
                                                If value.Contains("/") Then
                                                    Dim v As String() = value.Split("/"c)
                                                    value = v(0)

                                                End If

                                                If Not localwhitelist.Contains(value) Then
                                                    If Not behdb.Contains(value) Then
                                                        If My.Settings.automode = False Then

                                                            If File.Exists(value) Then
                                                                Dim md5 As New MD5CryptoServiceProvider
                                                                Dim filed As New FileStream(value, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

                                                                md5.ComputeHash(filed)
                                                                Dim hash As Byte() = md5.Hash
                                                                Dim sb As New StringBuilder
                                                                For Each hashByte As Byte In hash
                                                                    sb.Append(String.Format("{0:X2}", hashByte))
                                                                Next
                                                                filed.Close()
                                                                If Not whitelist.Contains(sb.ToString) Then
                                                                    startupalertb = True
                                                                    showstartalert(runsKey4.GetValue(runsKey4.GetValueNames.GetValue(i)), "4", runsKey4.GetValueNames(i))
                                                                    behdb.Add(value)
                                                                Else
                                                                    localwhitelist.Add(value)
                                                                    'Backup Whitelist in txt file
                                                                    Dim Logs8 As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb", True)
                                                                    Logs8.WriteLine(value)
                                                                    Logs8.Close()
                                                                    behdb.Add(value)
                                                                End If
                                                            Else
                                                                startupalertb = True
                                                                showstartalert(runsKey4.GetValue(runsKey4.GetValueNames.GetValue(i)), "4", runsKey4.GetValueNames(i))
                                                                behdb.Add(value)
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            Next
                                        End If
                                        runsKey4.Close()

                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                Thread.Sleep(2000)

            Else
                ' With both guards off no WMI query is made, and the loop only waits five seconds
                ' before reading the settings again.
                Thread.Sleep(5000)

            End If

        End While
    End Sub

    ''' <summary>
    ''' The entries of a Run or RunOnce key, each name with its command: the startup-entry guard
    ''' looks again when they change, also where their count stays the same (an entry replaced).
    ''' </summary>
    Private Function runentries(ByVal key As RegistryKey) As String
        ' With entries A = C:\a.exe and B = C:\b.exe the result is "A=C:\a.exe", LF, "B=C:\b.exe",
        ' LF; replacing B's command changes it while ValueCount stays 2.
        Dim entries As String = ""
        For Each name As String In key.GetValueNames
            entries = entries & name & "=" & key.GetValue(name, "").ToString & vbLf
        Next
        Return entries
    End Function

    ''' <summary>
    ''' A script host's command line as its arguments, quoted or not, without the host's //options:
    ''' "C:\Windows\System32\wscript.exe" //B C:\x\a.vbs gives the wscript path, then C:\x\a.vbs.
    ''' </summary>
    Private Function scriptargs(ByVal commandline As String) As String()
        ' The pattern takes either a whole quoted run or a run of characters that are neither
        ' spaces nor quotes; quotes are trimmed and // host options dropped, so the host path is
        ' item 0 and the script item 1, and a command line with no script gives a single item.
        Return System.Text.RegularExpressions.Regex.Matches(commandline, """[^""]*""|[^ ""]+").Cast(Of System.Text.RegularExpressions.Match).Select(Function(m) m.Value.Trim(""""c)).Where(Function(a) Not a.StartsWith("//")).ToArray
    End Function
End Class
