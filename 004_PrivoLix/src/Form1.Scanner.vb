Imports System.Data.SqlTypes
Imports System.io
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs as two scanner threads at once. The call with isscan1 True first does the setup: the
    ''' registry pass and the skip-folder list. The call with False waits until scanloaddone is set.
    ''' After that the True call takes the even indexes of scannerlist and the False call takes the
    ''' odd ones. Each sets its own done flag when its pass ends. Only the True call waits for both
    ''' flags and then restores the form and clears the shared state.
    ''' </summary>
    Private Sub scanner(isscan1 As Boolean)
        ' Any failing statement is passed over and the next one runs. The Err.Clear before the
        ' file reads and the Err.Number test after the hash depend on this to notice a file that
        ' could not be read.
        On Error Resume Next
        If isscan1 Then
            ' Shows 0% on Button6 until Timer1 starts writing the real percentage.
            Invoke(Sub() Button6.Text = scanning & " " & 0 & "%")
            ' A full scan also checks the registry. A custom scan skips that step and resets the
            ' flag, so the next scan is a full one again unless the flag is set anew.
            If Not iscustomscan Then
                regscan()
            Else
                iscustomscan = False
            End If
            ' dirdb is rebuilt from localwhitelist on each scan, so folders removed from the local
            ' whitelist stop being skipped.
            dirdb.Clear()
            For Each dira As String In localwhitelist
                If Not dira = "" Then
                    ' Only entries longer or shorter than three characters get a trailing
                    ' separator. A drive root such as "C:\" already ends in one. With the
                    ' separator added, "C:\Tools" becomes "C:\Tools\", so the prefix test further
                    ' down skips "C:\Tools\a.exe" but not "C:\Toolsbox\a.exe".
                    If Not dira.Length = 3 Then
                        dira = dira & IO.Path.DirectorySeparatorChar
                    End If
                    ' Only folders that exist go into dirdb. File paths and registry entries in
                    ' localwhitelist fail this test and are matched elsewhere: file paths by the
                    ' exact-path check, registry entries in regscan.
                    If IO.Directory.Exists(dira) Then
                        dirdb.Add(dira)
                    End If
                End If
            Next
            ' Releases the second thread from its wait. It is set only after dirdb is complete,
            ' because that thread reads dirdb for every file.
            scanloaddone = True
        End If
        Do
            ' And binds tighter than Or, so this reads (Not isscan1 And scanloaddone) Or isscan1.
            ' The first thread enters at once; the second enters only after setup.
            If Not isscan1 And scanloaddone = True Or isscan1 Then
                ' The upper bound is worked out once, when the loop starts. Paths added to
                ' scannerlist after that point are not part of this pass.
                For i As Integer = 0 To scannerlist.Count - 1
                    ' Stop (Button10) ends the scan: Mono's Thread.Abort does not end a thread
                    ' under On Error Resume Next.
                    If Not isscanning Then Exit Sub
                    ' The owner link lets the item's inv* methods, handed to Invoke, reach the
                    ' form's listthreat.
                    Dim item As New ScanItem
                    item.owner = Me
                    ' Splits the list between the threads. With five paths, the True thread takes
                    ' indexes 0, 2 and 4, and the False thread takes 1 and 3.
                    If i Mod 2 = 0 Then
                        If isscan1 = True Then
                            item.path = scannerlist(i)
                            viruss = item.path

                        Else
                            ' Skipping the other thread's index here, before the counter, means
                            ' each path adds to scanned only once across both threads.
                            Continue For
                        End If
                    Else
                        If isscan1 = False Then
                            item.path = scannerlist(i)
                            ' While the first thread is still running, only that thread updates
                            ' viruss. That field is what Timer1 shows in TextBox1.
                            If th1done = True Then
                                viruss = item.path
                            End If
                        Else
                            Continue For
                        End If
                    End If
                    ' Both scanner threads count into the one field.
                    SyncLock scannerlist
                        ' The count is taken before any skip test. Missing, whitelisted, oversized
                        ' or unreadable files still move the progress bar forward.
                        scanned = scanned + 1
                    End SyncLock
                    Dim issmall As Boolean = False
                    Dim isbat As Boolean = False
                    Dim isdir As Boolean = False
                    Dim inmd5list As Boolean = False
                    Dim isexe As Boolean = False
                    Dim isscript As Boolean = False
                    ' Each of the two scanner threads reads its own file's bytes.
                    Dim bytes As String = ""
                    ' Paths that no longer exist are dropped here. They have already been counted.
                    If Not IO.File.Exists(item.path) Then
                        Continue For
                    End If
                    ' Exact path match against the local whitelist. Folder entries are handled by
                    ' the dirdb prefix test just after.
                    If localwhitelist.Contains(item.path) Then
                        Continue For
                    End If
                    If Not dirdb.Count = 0 Then
                        For Each dir1 As String In dirdb
                            If item.path.StartsWith(dir1) Then
                                isdir = True
                                Exit For
                            End If

                        Next
                        If isdir Then
                            Continue For
                        End If
                    End If
                    ' GetExtension keeps the dot, and ToLower makes ".JS" match ".js". The
                    ' ".infected" suffix is the one dela gives to quarantine copies, so those
                    ' copies are never scanned again.
                    Dim exte As String = System.IO.Path.GetExtension(item.path).ToLower

                    If exte = ".infected" Then
                        Continue For
                    End If
                    ' Any extension in this list makes the file a script, whatever its content.
                    ' The content is then checked against the script rules unless it also starts
                    ' with MZ.
                    If exte = ".hta" Or
                        exte = ".com" Or
                        exte = ".bat" Or
                        exte = ".jse" Or
                        exte = ".js" Or
                        exte = ".wsf" Or
                        exte = ".vbs" Then
                        isscript = True
                    End If
                    Dim info As New System.IO.FileInfo(item.path)
                    Dim filesize As Long = info.Length
                    ' With the size limit on, any file at or over the chosen size is skipped
                    ' entirely. Each limit is the setting's number times 1024 × 1024; for example,
                    ' 5MB gives 5242880. For "100MB", files under 104857600 bytes are hashed, but
                    ' only those under 26214400 (25 × 1024 × 1024) get the heuristic checks. A 40
                    ' MiB file is therefore hashed but gets no pattern check. A scansize text that
                    ' matches none of these leaves issmall False and the file is still hashed.
                    If My.Settings.scansizet Then

                        If My.Settings.scansize = "5MB" Then
                            If filesize < 5242880 Then
                                issmall = True
                            Else
                                Continue For
                            End If
                        ElseIf My.Settings.scansize = "10MB" Then
                            If filesize < 10485760 Then
                                issmall = True
                            Else
                                Continue For
                            End If
                        ElseIf My.Settings.scansize = "25MB" Then
                            If filesize < 26214400 Then
                                issmall = True
                            Else
                                Continue For
                            End If
                        ElseIf My.Settings.scansize = "50MB" Then
                            If filesize < 52428800 Then
                                issmall = True
                            Else
                                Continue For
                            End If
                        ElseIf My.Settings.scansize = "100MB" Then
                            If filesize < 104857600 Then
                                If filesize < 26214400 Then
                                    issmall = True
                                End If
                            Else
                                Continue For
                            End If

                        End If
                    Else
                        ' With no limit, every file is hashed, and only files under 25 × 1024 ×
                        ' 1024 bytes reach the heuristic checks.
                        If filesize < 26214400 Then
                            issmall = True
                        End If
                    End If
                    ' A file that can't be read (locked, unreadable, gone) is skipped: under On Error
                    ' Resume Next its failed reads would run into the Ifs below with no header or hash.
                    Err.Clear()
                    ' Reads just the first two bytes. A file shorter than two bytes yields fewer
                    ' bytes and so never counts as an executable.
                    Dim stream1 As New FileStream(item.path, FileMode.Open, FileAccess.Read, FileShare.Read)
                    Dim reader As New System.IO.BinaryReader(stream1)
                    Dim bytBytes As Byte() = reader.ReadBytes(2)
                    Dim strHex As String = System.Text.Encoding.ASCII.GetString(bytBytes)
                    reader.Close()
                    stream1.Close()
                    ' The test ignores case, so a file starting with "mz" counts as an executable
                    ' too.
                    If strHex.ToUpper = "MZ" Then
                        isexe = True
                    End If
                    ' When scanexe is on, anything without the MZ header stops here, script files
                    ' included.
                    If My.Settings.scanexe = True Then
                        If Not isexe Then
                            Continue For
                        End If
                    End If
                    ' Hashes the whole file and builds uppercase hex, two digits per byte; for
                    ' example, byte 0x0A gives "0A". The 16 bytes give 32 characters, and the md5s
                    ' and whitelist lists must hold entries in that exact form for the Contains
                    ' tests to match.
                    Dim md5 As New MD5CryptoServiceProvider
                    Dim fsin As New FileStream(item.path, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
                    md5.ComputeHash(fsin)
                    Dim hash As Byte() = md5.Hash
                    Dim buff As New StringBuilder
                    For Each hashByte As Byte In hash
                        buff.Append(String.Format("{0:X2}", hashByte))
                    Next
                    fsin.Close()
                    ' Catches a failed open, read or hash anywhere since the Err.Clear above. Such
                    ' a file is skipped, and no detection is made from an empty header or hash.
                    If Err.Number <> 0 Then
                        Continue For
                    End If
                    ' A known good hash ends all checks for the file, including the signer test.
                    If whitelist.Contains(buff.ToString) Then
                        Continue For
                    End If
                    item.malw = ""
                    Dim isdig As Boolean = False
                    ' Only signed files are compared with malvendor. Each line there is "signer
                    ' text|threat name". The first line whose signer text appears in the
                    ' certificate's subject wins, and its threat name goes to item.malw.
                    If checkfile(item.path) = True Then
                        For i2 As Integer = 0 To malvendor.Count - 1
                            Dim mvc = malvendor(i2)
                            Dim mvs() As String = mvc.Split("|")
                            Dim certificate As X509Certificate = X509Certificate.CreateFromSignedFile(item.path)
                            Dim cert As X509Certificate2 = New X509Certificate2(certificate)
                            Dim name = cert.SubjectName.Name
                            If name.Contains(mvs(0)) Then
                                isdig = True
                                item.malw = mvs(1)
                                Exit For
                            End If
                        Next
                    End If
                    ' A signer match replaces every other check: the hash list and the heuristics
                    ' are not consulted. In each pair of Invokes the row is added first, so the
                    ' count refresh that follows reads the new ListView1 total.
                    If isdig = True Then
                        Invoke(New MethodInvoker(AddressOf item.invadddig))
                        Invoke(New MethodInvoker(AddressOf adddig))
                    Else
                        ' A hash hit is only recorded here. It is acted on after the heuristics,
                        ' and only if no heuristic rule already listed the file.
                        If md5s.Contains(buff.ToString) Then
                            inmd5list = True
                        End If
                        ' Heuristics run only when enabled, only for files under the size
                        ' threshold worked out above, and only if the file still exists.
                        If My.Settings.scanheur Then
                            If issmall Then
                                If File.Exists(item.path) Then
                                    ' The High level adds a name check for executables and scripts
                                    ' outside the Windows folder. If the name without its last
                                    ' extension ends in one of these document or media suffixes,
                                    ' the file is listed and nothing more is done with it, not
                                    ' even the hash list.
                                    If My.Settings.scanhlevel = "High" Then

                                        If isexe Or isscript Then
                                            Dim filenn = getfilenameonlywithnoext(item.path).ToLower
                                            If inwindows(item.path) Then

                                            Else
                                                If filenn.EndsWith(".pdf") Or filenn.EndsWith(".doc") Or filenn.EndsWith(".mp3") Or filenn.EndsWith(".mp4") Or filenn.EndsWith(".png") Or filenn.EndsWith(".docx") Or filenn.EndsWith(".jpg") Or filenn.EndsWith(".gif") Or filenn.EndsWith(".tmp") Or filenn.EndsWith(".html") Or filenn.EndsWith(".php") Then

                                                    Invoke(New MethodInvoker(AddressOf item.invaddmaly))
                                                    Invoke(New MethodInvoker(AddressOf addmaly))
                                                    Continue For
                                                End If
                                            End If

                                        End If


                                    End If

                                    If isexe Or isscript Then
                                        ' Reads the whole file, which is safe here because issmall
                                        ' keeps it under 25 MiB. BitConverter.ToString gives
                                        ' uppercase pairs joined by dashes: bytes 4D 5A become
                                        ' "4D-5A". Rule patterns must be written in that dashed
                                        ' form to match.
                                        Dim str1 As New FileStream(item.path, FileMode.Open, FileAccess.Read, FileShare.Read)
                                        Dim reader1 As New System.IO.BinaryReader(str1)
                                        Dim nByte As Byte() = reader1.ReadBytes(filesize)
                                        bytes = System.BitConverter.ToString(nByte)
                                        reader1.Close()
                                        str1.Close()
                                    End If
                                    If isexe Then
                                        ' An executable containing this fixed pattern, written in
                                        ' the same dashed hex form, skips every executable rule.
                                        ' It can still be reported from the hash list.
                                        If Not bytes.Contains("43-00-6F-00-6D-00-70-00-61-00-6E-00-79-00-4E-00-61-00-6D-00-65-00-00-00-00-00-4D-00-69-00-63-00-72-00-6F-00-73-00-6F-00-66-00-74-00-20-00-43-00-6F-00-72-00-70-00-6F-00-72-00-61-00-74-00-69-00-6F-00-6E") Then
                                            ' count is declared as a String, but VB turns it into
                                            ' a number for the + 1 and the > 1 tests. It therefore
                                            ' counts matched rules: "0", "1", "2" and so on.
                                            Dim count As String = 0
                                            ' Each heurlist line is "pattern,name", and a rule
                                            ' hits when the file's hex contains the pattern. count
                                            ' includes rules with no name, and at the Low level
                                            ' only a hit whose count is above 1 reports. For
                                            ' example, if pattern A hits first (count 1), nothing
                                            ' is listed; if pattern B hits next (count 2), the
                                            ' file is listed under B's name. At other levels the
                                            ' first named hit reports.
                                            For j As Integer = 0 To bytelist.Count - 1

                                                Dim exeRule As New ScanItem.ExeRule
                                                exeRule.parent = item
                                                exeRule.byt = bytelist(j).Split(",")
                                                If bytes.Contains(exeRule.byt(0)) Then
                                                    count = count + 1
                                                    ' A rule with nothing after the comma never reports
                                                    ' by itself. It only raises count, which can let a
                                                    ' later named rule report at the Low level.
                                                    If exeRule.byt.Length > 1 AndAlso Not exeRule.byt(1) = "" Then

                                                        ' The "adware" test looks at the whole rule line,
                                                        ' ignoring case, so the word may sit in either the
                                                        ' pattern or the name. Adware rules report even for
                                                        ' signed files. Other rules report only when
                                                        ' checkfile finds no signature.
                                                        If bytelist(j).ToLower.Contains("adware") Then
                                                            If My.Settings.scanhlevel = "Low" Then
                                                                If count > 1 Then
                                                                    Invoke(New MethodInvoker(AddressOf exeRule.invadd))
                                                                    Invoke(New MethodInvoker(AddressOf addadw))
                                                                    ' Marks the file as already listed, so the hash-list
                                                                    ' branch further down does not list it a second
                                                                    ' time. Exit For stops at the first reporting rule.
                                                                    isbat = True
                                                                    Exit For
                                                                End If
                                                            Else
                                                                Invoke(New MethodInvoker(AddressOf exeRule.invaddbig))
                                                                Invoke(New MethodInvoker(AddressOf addbig))
                                                                isbat = True
                                                                Exit For
                                                            End If


                                                        Else
                                                            If checkfile(item.path) = False Then
                                                                If My.Settings.scanhlevel = "Low" Then
                                                                    If count > 1 Then
                                                                        Invoke(New MethodInvoker(AddressOf exeRule.invaddhit))
                                                                        Invoke(New MethodInvoker(AddressOf addhit))
                                                                        isbat = True
                                                                        Exit For
                                                                    End If
                                                                Else
                                                                    Invoke(New MethodInvoker(AddressOf exeRule.invaddhitt))
                                                                    Invoke(New MethodInvoker(AddressOf addhitt))
                                                                    isbat = True
                                                                    Exit For
                                                                End If


                                                            End If

                                                        End If

                                                    End If

                                                End If
                                            Next
                                        End If
                                    ElseIf isscript Then
                                        ' Script rules come from bytelist2 and use the same
                                        ' "pattern,name" form and the same count behaviour. Unlike
                                        ' executables, there is no signature test and no adware
                                        ' split.
                                        Dim count As String = 0
                                        For j As Integer = 0 To bytelist2.Count - 1
                                            Dim scriptRule As New ScanItem.ScriptRule
                                            scriptRule.parent = item
                                            scriptRule.byt = bytelist2(j).Split(",")
                                            If bytes.Contains(scriptRule.byt(0)) Then
                                                count = count + 1
                                                If scriptRule.byt.Length > 1 AndAlso Not scriptRule.byt(1) = "" Then
                                                    If My.Settings.scanhlevel = "Low" Then
                                                        If count > 1 Then
                                                            Invoke(New MethodInvoker(AddressOf scriptRule.invaddbatlow))
                                                            Invoke(New MethodInvoker(AddressOf addbtl))
                                                            isbat = True
                                                            Exit For
                                                        End If
                                                    Else
                                                        Invoke(New MethodInvoker(AddressOf scriptRule.invaddbatt))
                                                        Invoke(New MethodInvoker(AddressOf addbtt))
                                                        isbat = True
                                                        Exit For
                                                    End If


                                                End If

                                            End If
                                        Next

                                    End If
                                End If

                            End If

                        End If
                        ' Clearing bytes releases the file's hex text before the next file is
                        ' read.
                        If isbat Then
                            bytes = ""
                        Else
                            ' A hash-list file with no heuristic hit is either quarantined right
                            ' away by dela and listed as quarantined, when cleanauto is on, or
                            ' just listed under the malware name.
                            If inmd5list Then
                                If My.Settings.cleanauto Then
                                    dela(item.path)
                                    Thread.Sleep(10)
                                    Invoke(New MethodInvoker(AddressOf item.invaddclean))
                                Else
                                    Invoke(New MethodInvoker(AddressOf item.invaddt))
                                    Invoke(New MethodInvoker(AddressOf addgoo))
                                End If
                                bytes = ""
                            Else
                            End If
                        End If
                    End If

                Next
                ' Each thread marks only its own flag. The True thread's wrap-up below waits until
                ' both are set.
                If isscan1 Then
                    th1done = True
                Else
                    th2done = True
                End If
                ' The True thread checks every 2 seconds for the other thread to finish. The False
                ' thread leaves at once through Exit Do and the Exit Sub that follows. Both quit
                ' as soon as Stop clears isscanning.
                Do
                    If Not isscanning Then Exit Sub
                    If th1done = True And th2done = True And isscan1 = True Then
                        ' The wrap-up runs once, on the True thread only. It stops the refresh
                        ' timer, restores the hidden controls, clears the lists so the next scan
                        ' starts empty, resets the stopwatch, and writes the log and dashboard if
                        ' those settings are on.
                        Timer1.Stop()
                        Invoke(Sub() Label1.Visible = False)
                        Invoke(Sub() ProgressBar2.Visible = False)
                        Invoke(Sub() Button6.Text = "Stop Scan")
                        Invoke(Sub() Button6.Enabled = True)
                        Invoke(Sub() hbar.Visible = True)
                        Invoke(Sub() quar.Visible = True)
                        Invoke(Sub() setngs.Visible = True)
                        Invoke(Sub() reports.Visible = True)
                        ' scannerlist is cleared only here, after both threads have left their For
                        ' loops, so neither can lose paths partway through.
                        scannerlist.Clear()
                        dirdb.Clear()
                        watch.Stop()
                        watch.Reset()
                        If My.Settings.scanlog = True Then
                            Invoke(Sub() savelog())

                        End If
                        If My.Settings.dashboard = True Then
                            Invoke(Sub() publiclog())
                        End If
                        isscanning = False
                        pressedback = False
                        ' When the form is hidden, the finish is announced through handletray
                        ' instead.
                        If Me.Visible = False Then
                            Invoke(Sub() handletray())

                        End If
                        Exit Do
                    Else
                        If isscan1 = True Then
                            Thread.Sleep(2000)
                        Else
                            Exit Do
                        End If

                    End If
                Loop
                Exit Sub
            Else
                ' The second thread checks scanloaddone every 2 seconds while the first thread
                ' does the registry pass and builds dirdb.
                Thread.Sleep(2000)
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Copies the shared scan fields to the form on each tick. Assigning scanned to
    ''' ProgressBar2.Value throws if it exceeds Maximum, so the bar's Maximum must be at least the
    ''' number of paths. Example: 250 of 1000 gives 25; 999 of 1000 gives 99.9, which Math.Truncate
    ''' shows as 99.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        threats.Text = ListView1.Items.Count
        files.Text = scanned
        TextBox1.Text = viruss
        ProgressBar2.Value = scanned
        Dim progress As Double = Val(ProgressBar2.Value)
        Dim progressmax As Double = Val(ProgressBar2.Maximum)
        Dim res As Double = progress / progressmax * 100
        Dim ress As String = Math.Truncate(res)
        Button6.Text = scanning & " " & ress & "%"
        ' Uses the Hours, Minutes and Seconds parts of the elapsed time. Whole days are dropped,
        ' so after 25 hours the display reads 01:00:00.
        timesec.Text = $"{watch.Elapsed.Hours.ToString("00")}:{watch.Elapsed.Minutes.ToString("00")}:{watch.Elapsed.Seconds.ToString("00")}"
    End Sub

    ''' <summary>
    ''' Ends any process running the file, then copies the file into the quarantine folder. It
    ''' appends "original path|quarantine path|malware" to quarantinedata.xdb and deletes the
    ''' original. aa is only read.
    ''' </summary>
    Private Sub dela(ByRef aa As String)
        Try
            killps(aa)
        Catch ex As Exception

        End Try
        ' Two files of one name, cleaned within a second (or twelve hours apart), get their own copies.
        Dim qup As String = Application.StartupPath() & "\quarantine\" & getfilenameonly(aa) & Now.Day & "-" & Now.Month & "-" & Now.Year & "-" & Now.ToString("HH-mm-ss-fff") & ".infected"
        ' The steps are ordered so that a failed Copy writes no record. If Delete fails after the
        ' record is written, the record stays, the file is added to rtpdb, and it is marked for
        ' deletion at the next restart.
        Try
            If File.Exists(aa) Then
                File.Copy(aa, qup)
                Dim strValue As String = aa & "|" & qup & "|" & malware
                Dim objWriter As New System.IO.StreamWriter(Application.StartupPath & "\quarantinedata" & ".xdb", True)
                objWriter.WriteLine(strValue)
                objWriter.Close()
                File.Delete(aa)
            End If
        Catch ex As Exception
            If File.Exists(aa) Then
                rtpdb.Add(aa)
                ' A null new name with MOVEFILE_DELAY_UNTIL_REBOOT asks Windows to delete the file
                ' when the system next starts.
                MoveFileEx(aa, vbNullString, MOVEFILE_DELAY_UNTIL_REBOOT)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Asks WMI for every running process and adds each non-empty executable path to scannerlist.
    ''' The Contains test keeps a path that several processes share from appearing twice.
    ''' </summary>
    Private Sub getmemory()
        On Error Resume Next

        Dim objWMI As Object
        Dim objWMI1 As Object
        Dim objWMI2 As Object
        objWMI = GetObject("winmgmts:\\.\root\cimv2")
        objWMI1 = objWMI.ExecQuery("Select * from Win32_Process ")
        On Error Resume Next
        For Each objWMI2 In objWMI1
            If objWMI2.ExecutablePath.ToString = "" Then
                Continue For
            End If
            If Not scannerlist.Contains(objWMI2.ExecutablePath.ToString) Then
                scannerlist.Add(objWMI2.ExecutablePath.ToString)
            End If

        Next
    End Sub
    ''' <summary>
    ''' Loads reglist.xdb one line per entry. reglist is cleared only after the file opens, so a
    ''' missing file leaves the list as regscan left it, which is empty.
    ''' </summary>
    Private Sub loadregdb()
        Try
            Dim FILE_NAME As String = Application.StartupPath & "\database\reglist" & ".xdb"
            Using objReader As New System.IO.StreamReader(FILE_NAME)
                Dim str As String
                reglist.Clear()
                ' InlineAssignHelper stores the line and also returns it, so the loop ends when
                ' ReadLine returns Nothing at end of file.
                While (InlineAssignHelper(str, objReader.ReadLine())) IsNot Nothing
                    reglist.Add(str)
                End While
            End Using
        Catch Ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Checks each reglist entry against the live registry. Any first field other than "key" is
    ''' treated as a value entry. A key entry is listed when its key can be opened and "HIVE\path"
    ''' is not in localwhitelist. A value entry is listed when the value's current data equals the
    ''' fifth field and "HIVE\path\name" is not whitelisted.
    ''' </summary>
    Private Sub regscan()
        ' Runs on the UI thread so viruss shows the registry text while this pass runs.
        Invoke(Sub() setrl())
        On Error Resume Next
        loadregdb()
        For i = 0 To reglist.Count - 1
            Dim cd As New RegItem
            cd.owner = Me
            cd.ini = reglist(i).Split("|")
            If cd.ini(0) = "key" Then
                If cd.ini(1) = "hkml" Then
                    ' OpenSubKey returns Nothing when the key does not exist. Only a key that
                    ' opens counts as present; it is closed again at once.
                    Dim regkey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(cd.ini(2), True)
                    If Not regkey Is Nothing Then
                        regkey.Close()
                        If Not localwhitelist.Contains("HKEY_LOCAL_MACHINE\" & cd.ini(2)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddkeylm))
                            Invoke(New MethodInvoker(AddressOf addk))
                        End If
                    End If

                ElseIf cd.ini(1) = "hku" Then
                    Dim regkey As RegistryKey = My.Computer.Registry.Users.OpenSubKey(cd.ini(2), True)
                    If Not regkey Is Nothing Then
                        regkey.Close()
                        If Not localwhitelist.Contains("HKEY_USERS\" & cd.ini(2)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddkeyhku))
                            Invoke(New MethodInvoker(AddressOf addk2))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcu" Then
                    Dim regkey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(cd.ini(2), True)
                    If Not regkey Is Nothing Then
                        regkey.Close()
                        If Not localwhitelist.Contains("HKEY_CURRENT_USER\" & cd.ini(2)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddkeyhkcu))
                            Invoke(New MethodInvoker(AddressOf addk3))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcr" Then
                    Dim regkey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(cd.ini(2), True)
                    If Not regkey Is Nothing Then
                        regkey.Close()
                        If Not localwhitelist.Contains("HKEY_CLASSES_ROOT\" & cd.ini(2)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddkeyhkcr))
                            Invoke(New MethodInvoker(AddressOf addk5))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcc" Then

                    Dim regkey As RegistryKey = My.Computer.Registry.CurrentConfig.OpenSubKey(cd.ini(2), True)
                    If Not regkey Is Nothing Then
                        regkey.Close()
                        If Not localwhitelist.Contains("HKEY_CURRENT_CONFIG\" & cd.ini(2)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddkeyhkcc))
                            Invoke(New MethodInvoker(AddressOf ad4))
                        End If
                    End If

                End If

            Else

                If cd.ini(1) = "hkml" Then

                    Dim regvalue As Object = Nothing
                    Dim vkey As RegistryKey = My.Computer.Registry.LocalMachine.OpenSubKey(cd.ini(2), True)
                    regvalue = vkey.GetValue(cd.ini(3), Nothing)
                    vkey.Close()
                    ' Compares the value read with the expected data as the last field gives it. A
                    ' value with different data is not listed.
                    If regvalue = cd.ini(4) Then
                        If Not localwhitelist.Contains("HKEY_LOCAL_MACHINE\" & cd.ini(2) & "\" & cd.ini(3)) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddvaluehklm))
                            Invoke(New MethodInvoker(AddressOf adv))
                        End If
                    End If
                ElseIf cd.ini(1) = "hku" Then
                    If Not localwhitelist.Contains("HKEY_USERS\" & cd.ini(2) & "\" & cd.ini(3)) Then
                        Dim regvalue As Object = Nothing
                        Dim vkey As RegistryKey = My.Computer.Registry.Users.OpenSubKey(cd.ini(2), True)
                        regvalue = vkey.GetValue(cd.ini(3), Nothing)
                        vkey.Close()
                        If regvalue = cd.ini(4) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddvaluehku))
                            Invoke(New MethodInvoker(AddressOf adv2))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcu" Then
                    If Not localwhitelist.Contains("HKEY_CURRENT_USER\" & cd.ini(2) & "\" & cd.ini(3)) Then
                        Dim regvalue As Object = Nothing
                        Dim vkey As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey(cd.ini(2), True)
                        regvalue = vkey.GetValue(cd.ini(3), Nothing)
                        vkey.Close()
                        If regvalue = cd.ini(4) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddvaluehkcu))
                            Invoke(New MethodInvoker(AddressOf adv3))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcr" Then
                    If Not localwhitelist.Contains("HKEY_CLASSES_ROOT\" & cd.ini(2) & "\" & cd.ini(3)) Then
                        Dim regvalue As Object = Nothing
                        Dim vkey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey(cd.ini(2), True)
                        regvalue = vkey.GetValue(cd.ini(3), Nothing)
                        vkey.Close()
                        If regvalue = cd.ini(4) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddvaluehkcr))
                            Invoke(New MethodInvoker(AddressOf adv4))
                        End If
                    End If

                ElseIf cd.ini(1) = "hkcc" Then
                    If Not localwhitelist.Contains("HKEY_CURRENT_CONFIG\" & cd.ini(2) & "\" & cd.ini(3)) Then
                        Dim regvalue As Object = Nothing
                        Dim vkey As RegistryKey = My.Computer.Registry.CurrentConfig.OpenSubKey(cd.ini(2), True)
                        regvalue = vkey.GetValue(cd.ini(3), Nothing)
                        vkey.Close()
                        If regvalue = cd.ini(4) Then
                            Invoke(New MethodInvoker(AddressOf cd.invaddvaluehkcc))
                            Invoke(New MethodInvoker(AddressOf adv5))
                        End If
                    End If

                End If
            End If
        Next
        ' Clears the entries once the pass ends, so they do not stay in memory during the file
        ' scan.
        reglist.Clear()
    End Sub

    ''' <summary>
    ''' True when the file carries an Authenticode signature: reading the signer's certificate
    ''' throws for an unsigned file.
    ''' </summary>
    Private Function checkfile(ByVal path As String) As Boolean
        ' Any exception, whether from an unsigned, missing or unreadable file, gives False. Both
        ' callers therefore treat a file they cannot read as unsigned.
        Try
            ' Mono gives an empty certificate for an empty file instead of throwing.
            Return X509Certificate.CreateFromSignedFile(path).Handle <> IntPtr.Zero
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' True for a path under the Windows folder; where there is none (Mono gives ""), for none.
    ''' </summary>
    Private Function inwindows(ByVal path As String) As Boolean
        ' StartsWith here is case-sensitive, so "c:\windows\x.exe" does not match "C:\Windows". It
        ' is also a plain prefix test, so "C:\Windows2\x.exe" does match.
        Dim windows As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
        Return windows <> "" AndAlso path.StartsWith(windows)
    End Function

    Private Function getfilenameonly(ByVal fullpath As String) As String
        Return askalert.getfilenameonly(fullpath)
    End Function

    Private Function getfilenameonlywithnoext(ByVal fullpath As String) As String
        Return vault.getfilenamewithnoext(fullpath)
    End Function

    ''' <summary>
    ''' Assigns and returns the same value, so an assignment can sit inside a While condition.
    ''' </summary>
    Private Shared Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function

    Private Sub SaveFromResources(ByVal filePath As String, ByVal resource As Byte())
        ' Passing False replaces any existing file rather than appending to it.
        My.Computer.FileSystem.WriteAllBytes(filePath, resource, False)
    End Sub

    ''' <summary>
    ''' Fills the scanner's lists from the database folder: MD5s of known malware, the heuristic
    ''' rules for executables and for scripts, MD5s of known good files, signer|threat name pairs
    ''' and known company names. A missing file leaves its list empty.
    ''' </summary>
    Private Sub loaddb()
        ' Where two names are given, the files are joined in order into one list; md5s holds the
        ' viruslist lines followed by the dailylist lines.
        readdb(md5s, "viruslist", "dailylist")
        readdb(bytelist, "heurlist")
        readdb(bytelist2, "heurblist")
        readdb(whitelist, "whitelist", "dailywl")
        readdb(malvendor, "malvendor")
        readdb(complist, "complist")
    End Sub

    Private Sub readdb(ByVal list As List(Of String), ByVal ParamArray names() As String)
        ' Clearing first means a reload replaces the old entries instead of adding duplicates.
        ' Each missing or unreadable file is skipped on its own, and the other names still load.
        list.Clear()
        For Each name As String In names
            Try
                list.AddRange(File.ReadAllLines(Application.StartupPath & "\database\" & name & ".xdb"))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' A registry value is written to the file as "key|name|data" and held in memory as
    ''' "key\name", the form regscan looks up (see Button24_Click).
    ''' </summary>
    Private Sub loadwhitelist()
        ' There is no Try here, so a missing localwhitelist.xdb throws to the caller. Each line
        ' keeps its order.
        localwhitelist.Clear()
        For Each line As String In File.ReadAllLines(Application.StartupPath & "\localwhitelist.xdb")
            ' For example, "HKEY_CURRENT_USER\Software\X|Run|data" is stored as
            ' "HKEY_CURRENT_USER\Software\X\Run". Lines with no "|", such as files, folders and
            ' keys, are kept as written.
            If line.Contains("|") Then line = line.Split("|")(0) & "\" & line.Split("|")(1)
            localwhitelist.Add(line)
        Next
    End Sub

    ''' <summary>
    ''' Ends the first process whose image is the given file, compared without case. Processes
    ''' whose modules can't be read are skipped.
    ''' </summary>
    Private Sub killps(ByVal path As String)
        For Each p As Process In Process.GetProcesses()
            Dim modpath As String
            Try
                ' MainModule throws for processes this one cannot inspect. "n/a" marks those so
                ' they are passed over.
                modpath = p.MainModule.FileName
            Catch ex As Exception
                modpath = "n/a"
            End Try
            If Not modpath = "n/a" Then
                If String.Compare(modpath, path, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    Try
                        ' Exit status 0. A failure to end the process is ignored, and the search
                        ' stops at the first match either way.
                        ZwTerminateProcess(p.Handle, 0)
                    Catch ex As Exception
                    End Try
                    Exit Sub
                End If
            End If
        Next
    End Sub

    Private Sub setrl()
        ' viruss feeds TextBox1 on each Timer1 tick, so the registry-scan text shows until the
        ' file loop writes a path.
        viruss = Registryscan
    End Sub

    Private Sub handletray()
        scancomplete.Show()
    End Sub

#Region "Detection counters"
    ''' <summary>
    ''' Lists a detection on the UI thread, unless Stop has ended the scan (isscanning).
    ''' </summary>
    Friend Sub listthreat(ByVal path As String, ByVal name As String)
        ' The path is the row text and the name is its first subitem. Once Stop clears isscanning,
        ' any late Invoke adds nothing.
        If isscanning Then ListView1.Items.Add(path).SubItems.Add(name)
    End Sub

    ''' <summary>
    ''' Each runs on the UI thread right after a detection of its kind is listed, and brings the
    ''' threats count up to date.
    ''' </summary>
    Private Sub countthreats()
        threats.Text = ListView1.Items.Count
    End Sub

    Private Sub adddig()
        countthreats()
    End Sub

    Private Sub addmaly()
        countthreats()
    End Sub

    Private Sub addadw()
        countthreats()
    End Sub

    Private Sub addbig()
        countthreats()
    End Sub

    Private Sub addhit()
        countthreats()
    End Sub

    Private Sub addhitt()
        countthreats()
    End Sub

    Private Sub addbtl()
        countthreats()
    End Sub

    Private Sub addbtt()
        countthreats()
    End Sub

    Private Sub addgoo()
        countthreats()
    End Sub

    Private Sub addk()
        countthreats()
    End Sub

    Private Sub addk2()
        countthreats()
    End Sub

    Private Sub addk3()
        countthreats()
    End Sub

    Private Sub addk5()
        countthreats()
    End Sub

    Private Sub ad4()
        countthreats()
    End Sub

    Private Sub adv()
        countthreats()
    End Sub

    Private Sub adv2()
        countthreats()
    End Sub

    Private Sub adv3()
        countthreats()
    End Sub

    Private Sub adv4()
        countthreats()
    End Sub

    Private Sub adv5()
        countthreats()
    End Sub
#End Region

    ''' <summary>
    ''' One file under scan. Its inv* methods run on the UI thread and list the file in ListView1
    ''' with its threat name.
    ''' </summary>
    Public Class ScanItem
        ''' <summary>
        ''' All three fields are set by scanner before any inv* method is passed to Invoke. malw is
        ''' filled only on a signer match.
        ''' </summary>
        Public owner As Form1
        Public path As String
        Public malw As String

        ''' <summary>
        ''' Signed by a vendor from malvendor.xdb: the vendor's threat name.
        ''' </summary>
        Sub invadddig()
            owner.listthreat(path, malw)
        End Sub

        ''' <summary>
        ''' A program named like a document (report.pdf.exe).
        ''' </summary>
        Sub invaddmaly()
            owner.listthreat(path, owner.malware)
        End Sub

        ''' <summary>
        ''' Found in the MD5 list and already quarantined by dela (cleanauto).
        ''' </summary>
        Sub invaddclean()
            owner.listthreat(path, owner.Quarantined)
        End Sub

        ''' <summary>
        ''' Found in the MD5 list.
        ''' </summary>
        Sub invaddt()
            owner.listthreat(path, owner.malware)
        End Sub

        ''' <summary>
        ''' A heuristic rule for executables, "hex pattern,name": the file is listed under the
        ''' rule's name.
        ''' </summary>
        Public Class ExeRule
            ''' <summary>
            ''' byt is a rule line split at commas: byt(0) is the pattern and byt(1) the name shown.
            ''' A name that itself contains a comma is cut at the first comma.
            ''' </summary>
            Public parent As ScanItem
            Public byt() As String

            Sub invadd()
                parent.owner.listthreat(parent.path, byt(1))
            End Sub

            ''' <summary>
            ''' Reports exactly as invadd does; the different entry points only pair with different
            ''' counter methods in scanner.
            ''' </summary>
            Sub invaddbig()
                invadd()
            End Sub

            Sub invaddhit()
                invadd()
            End Sub

            Sub invaddhitt()
                invadd()
            End Sub
        End Class

        ''' <summary>
        ''' A heuristic rule for scripts, in the same form.
        ''' </summary>
        Public Class ScriptRule
            ''' <summary>
            ''' Set up by scanner in the same way as ExeRule, from a bytelist2 line.
            ''' </summary>
            Public parent As ScanItem
            Public byt() As String

            Sub invaddbatlow()
                parent.owner.listthreat(parent.path, byt(1))
            End Sub

            ''' <summary>
            ''' Same row as invaddbatlow; scanner calls this one at levels other than Low.
            ''' </summary>
            Sub invaddbatt()
                invaddbatlow()
            End Sub
        End Class
    End Class

    ''' <summary>
    ''' One line of reglist.xdb split at "|": "key|hive|path" or "value|hive|path|name|data". A key
    ''' is listed as "HIVE\path" with "Registry.Key", a value as "HIVE\path|name|data" with
    ''' "Registry.Value", the forms that Button13, Button16 and Button24 take apart.
    ''' </summary>
    Public Class RegItem
        Public owner As Form1
        Public ini() As String

        Private Sub addkey(ByVal hive As String)
            ' For example, "key|hkcu|Software\X" is listed as "HKEY_CURRENT_USER\Software\X".
            owner.listthreat(hive & "\" & ini(2), "Registry.Key")
        End Sub

        Private Sub addvalue(ByVal hive As String)
            ' For example, "value|hkcu|Software\X|Run|data" is listed as
            ' "HKEY_CURRENT_USER\Software\X|Run|data", so the name and the data can be split off
            ' again at "|".
            owner.listthreat(hive & "\" & ini(2) & "|" & ini(3) & "|" & ini(4), "Registry.Value")
        End Sub

        Sub invaddkeylm()
            addkey("HKEY_LOCAL_MACHINE")
        End Sub

        Sub invaddkeyhku()
            addkey("HKEY_USERS")
        End Sub

        Sub invaddkeyhkcu()
            addkey("HKEY_CURRENT_USER")
        End Sub

        Sub invaddkeyhkcr()
            addkey("HKEY_CLASSES_ROOT")
        End Sub

        Sub invaddkeyhkcc()
            addkey("HKEY_CURRENT_CONFIG")
        End Sub

        Sub invaddvaluehklm()
            addvalue("HKEY_LOCAL_MACHINE")
        End Sub

        Sub invaddvaluehku()
            addvalue("HKEY_USERS")
        End Sub

        Sub invaddvaluehkcu()
            addvalue("HKEY_CURRENT_USER")
        End Sub

        Sub invaddvaluehkcr()
            addvalue("HKEY_CLASSES_ROOT")
        End Sub

        Sub invaddvaluehkcc()
            addvalue("HKEY_CURRENT_CONFIG")
        End Sub
    End Class
End Class
