Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Principal
Imports System.Text
Imports System.Threading
Imports Microsoft.Win32

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "File guard"

    ''' <summary>
    ''' The file guard's thread. Files queued in rtpfs (started programs from behaviorthread, files
    ''' created or changed under FileSystemWatcher1) are scanned one at a time with the scanner's
    ''' databases and rules. While an alert waits for the user (rtpalert) or an automatic alert is
    ''' on screen (autoalertshown), the queue waits.
    ''' </summary>
    Private Sub rtpthread()
        While True
            If My.Settings.fileguard = True And rtpfs.Count > 0 And rtpalert = False And autoalertshown = False Then
                Dim path As String = ""
                Try
                    path = rtpfs(0)
                    rtpfs.RemoveAt(0)
                Catch ex As Exception
                    Continue While
                End Try
                Try
                    Dim heur As Boolean = False
                    Dim dname As String = rtpscan(path, heur)
                    If Not dname = "" Then
                        If heur = True Then
                            rtpalert = True
                            Invoke(Sub()
                                       Dim alert As New heuralert
                                       alert.Label1.Text = path
                                       alert.Label2.Text = dname
                                       alert.Show()
                                   End Sub)
                        ElseIf My.Settings.fgaction = "Ask the User" Then
                            rtpalert = True
                            Invoke(Sub()
                                       Dim alert As New askalert
                                       alert.Label1.Text = path
                                       alert.Show()
                                   End Sub)
                        Else
                            delab(path, My.Settings.fgaction)
                        End If
                    End If
                Catch ex As Exception

                End Try
            Else
                Thread.Sleep(500)
            End If
        End While
    End Sub

    ''' <summary>
    ''' Scans one file by the scanner's rules within the file guard's settings (fgsizet/fgsize,
    ''' fgexe, fgheur, fghlevel). Returns the detection name, or "" for a clean or skipped file;
    ''' heur tells a heuristic detection from a listed one.
    ''' </summary>
    Private Function rtpscan(ByVal path As String, ByRef heur As Boolean) As String
        heur = False
        If Not File.Exists(path) Then Return ""
        If localwhitelist.Contains(path) Then Return ""
        For Each dira As String In localwhitelist
            If Not dira = "" Then
                If Not dira.Length = 3 Then
                    dira = dira & "\"
                End If
                If Directory.Exists(dira) And path.StartsWith(dira) Then Return ""
            End If
        Next
        Dim exte As String = System.IO.Path.GetExtension(path).ToLower
        If exte = ".infected" Then Return ""
        Dim isscript As Boolean = False
        If exte = ".hta" Or exte = ".com" Or exte = ".bat" Or exte = ".jse" Or exte = ".js" Or exte = ".wsf" Or exte = ".vbs" Then
            isscript = True
        End If
        Dim filesize As Long = New FileInfo(path).Length
        If My.Settings.fgsizet Then
            Dim limit As Long = 26214400
            If My.Settings.fgsize = "5MB" Then limit = 5242880
            If My.Settings.fgsize = "10MB" Then limit = 10485760
            If My.Settings.fgsize = "50MB" Then limit = 52428800
            If My.Settings.fgsize = "100MB" Then limit = 104857600
            If filesize >= limit Then Return ""
        End If
        Dim issmall As Boolean = filesize < 26214400
        Dim isexe As Boolean = False
        Using reader As New BinaryReader(New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            If Encoding.ASCII.GetString(reader.ReadBytes(2)).ToUpper = "MZ" Then isexe = True
        End Using
        If My.Settings.fgexe = True And Not isexe Then Return ""
        Dim md5 As New MD5CryptoServiceProvider
        Dim buff As New StringBuilder
        Using fsin As New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 8192)
            For Each hashByte As Byte In md5.ComputeHash(fsin)
                buff.Append(String.Format("{0:X2}", hashByte))
            Next
        End Using
        If whitelist.Contains(buff.ToString) Then Return ""
        Dim signed As Boolean = checkfile(path)
        If signed = True Then
            Dim signer As String = New X509Certificate2(X509Certificate.CreateFromSignedFile(path)).SubjectName.Name
            For i2 As Integer = 0 To malvendor.Count - 1
                Dim mvs() As String = malvendor(i2).Split("|")
                Try
                    If signer.Contains(mvs(0)) Then Return mvs(1)
                Catch ex As Exception
                End Try
            Next
        End If
        If md5s.Contains(buff.ToString) Then Return malware
        If My.Settings.fgheur = True And issmall = True And (isexe Or isscript) Then
            heur = True
            If My.Settings.fghlevel = "High" Then
                Dim filenn As String = getfilenameonlywithnoext(path).ToLower
                If Not inwindows(path) Then
                    For Each dext As String In {".pdf", ".doc", ".mp3", ".mp4", ".png", ".docx", ".jpg", ".gif", ".tmp", ".html", ".php"}
                        If filenn.EndsWith(dext) Then Return "Suspicious:DoubleExtension"
                    Next
                End If
            End If
            Dim fbytes As String = BitConverter.ToString(File.ReadAllBytes(path))
            Dim count As Integer = 0
            If isexe Then
                If Not fbytes.Contains("43-00-6F-00-6D-00-70-00-61-00-6E-00-79-00-4E-00-61-00-6D-00-65-00-00-00-00-00-4D-00-69-00-63-00-72-00-6F-00-73-00-6F-00-66-00-74-00-20-00-43-00-6F-00-72-00-70-00-6F-00-72-00-61-00-74-00-69-00-6F-00-6E") Then
                    For j As Integer = 0 To bytelist.Count - 1
                        Dim byt() As String = bytelist(j).Split(",")
                        If fbytes.Contains(byt(0)) Then
                            count = count + 1
                            If Not byt(1) = "" Then
                                If bytelist(j).ToLower.Contains("adware") Or signed = False Then
                                    If Not My.Settings.fghlevel = "Low" Or count > 1 Then Return byt(1)
                                End If
                            End If
                        End If
                    Next
                End If
            Else
                For j As Integer = 0 To bytelist2.Count - 1
                    Dim byt() As String = bytelist2(j).Split(",")
                    If fbytes.Contains(byt(0)) Then
                        count = count + 1
                        If Not byt(1) = "" Then
                            If Not My.Settings.fghlevel = "Low" Or count > 1 Then Return byt(1)
                        End If
                    End If
                Next
            End If
            heur = False
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Acts on a file found bad without asking: "Remove" deletes it, "Clean" and "Quarantine" move
    ''' it to the quarantine as the scanner's automatic clean does (dela). Then autoalert tells the
    ''' user. Called by the file guard with fgaction and by the behaviour guard in automatic mode.
    ''' </summary>
    Private Sub delab(ByVal aa As String, ByVal action As String)
        If action = "Remove" Then
            Try
                killps(aa)
            Catch ex As Exception

            End Try
            Try
                File.Delete(aa)
            Catch ex As Exception
                If File.Exists(aa) Then
                    rtpdb.Add(aa)
                    MoveFileEx(aa, vbNullString, MOVEFILE_DELAY_UNTIL_REBOOT)
                End If
            End Try
        Else
            dela(aa)
        End If
        Invoke(Sub()
                   Dim alert As New autoalert
                   alert.Label1.Text = aa
                   alert.Show()
               End Sub)
    End Sub

    ''' <summary>
    ''' Queues files created or changed under the watched drive for the file guard.
    ''' </summary>
    Private Sub FileSystemWatcher1_Created(sender As Object, e As IO.FileSystemEventArgs) Handles FileSystemWatcher1.Created, FileSystemWatcher1.Changed
        Try
            If My.Settings.fileguard = True Then
                If Not rtpfs.Contains(e.FullPath) Then
                    rtpfs.Add(e.FullPath)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A watcher whose buffer overflowed or whose folder went away stops raising events; it is
    ''' started again on the same drive root.
    ''' </summary>
    Private Sub FileSystemWatcher1_Error(sender As Object, e As IO.ErrorEventArgs) Handles FileSystemWatcher1.Error
        Try
            FileSystemWatcher1.EnableRaisingEvents = False
            FileSystemWatcher1.Path = Environ("SystemDrive") & IO.Path.DirectorySeparatorChar
            If My.Settings.fileguard = True And My.Settings.fgaccess = True Then
                FileSystemWatcher1.EnableRaisingEvents = True
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Behaviour guard"

    ''' <summary>
    ''' Shows suspalert for a running process: alerttype 1 cloud, 2 suspicious process, 3 script,
    ''' 4 hidden file; Label1 the file, Label2 the process id.
    ''' </summary>
    Private Sub showbhalert(ByVal path As String, ByVal pid As Object, ByVal alerttype As Integer)
        Invoke(Sub()
                   Dim alert As New suspalert
                   alert.alerttype = alerttype
                   alert.Label1.Text = path
                   alert.Label2.Text = pid.ToString
                   alert.Show()
               End Sub)
    End Sub

    Private Sub showsmartalertcloud(ByVal path As String, ByVal pid As Object)
        showbhalert(path, pid, 1)
    End Sub

    Private Sub showsmartalert(ByVal path As String, ByVal pid As Object)
        showbhalert(path, pid, 2)
    End Sub

    Private Sub showscriptalert(ByVal path As String, ByVal pid As Object)
        showbhalert(path, pid, 3)
    End Sub

    Private Sub showhidalert(ByVal path As String, ByVal pid As Object)
        showbhalert(path, pid, 4)
    End Sub

    ''' <summary>
    ''' Alerts on a new startup entry. key is the Run key it was found in (1 HKLM Run, 2 HKCU Run,
    ''' 3 HKLM RunOnce, 4 HKCU RunOnce), name its value name, value its command. suspalert shows the
    ''' program with no process ("aa"); Allow keeps it, Move to Quarantine blocks it, which also
    ''' takes the entry out of its key. suspalert clears startupalertb either way.
    ''' </summary>
    Private Sub showstartalert(ByVal value As String, ByVal key As String, ByVal name As String)
        Dim path As String = value.Replace("""", "")
        If path.Contains("/") Then
            path = path.Split("/"c)(0)
        End If
        path = path.Trim
        Invoke(Sub()
                   Dim alert As New suspalert
                   alert.alerttype = 2
                   alert.Label1.Text = path
                   alert.Label2.Text = "aa"
                   AddHandler alert.Button2.Click, Sub()
                                                       Try
                                                           Dim hive As RegistryKey = Registry.CurrentUser
                                                           If key = "1" Or key = "3" Then hive = Registry.LocalMachine
                                                           Dim runkey As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Run"
                                                           If key = "3" Or key = "4" Then runkey = runkey & "Once"
                                                           Dim rk As RegistryKey = hive.OpenSubKey(runkey, True)
                                                           rk.DeleteValue(name, False)
                                                           rk.Close()
                                                       Catch ex As Exception

                                                       End Try
                                                   End Sub
                   alert.Show()
               End Sub)
    End Sub

#End Region

#Region "Ransomware guard"

    ''' <summary>
    ''' The decoy telvevikAR.doc in My Documents was changed or deleted: every running program that
    ''' is not trusted (not in localwhitelist) and is not this program is suspended, its id kept in
    ''' rproc, and ransomalert lets the user end or resume them.
    ''' </summary>
    Private Sub FileSystemWatcher3_Changed(sender As Object, e As IO.FileSystemEventArgs) Handles FileSystemWatcher3.Changed, FileSystemWatcher3.Deleted
        If Not String.Equals(e.Name, "telvevikAR.doc", StringComparison.OrdinalIgnoreCase) Then Exit Sub
        Try
            Dim objw = GetObject("winmgmts:\\.\root\cimv2")
            Dim o = objw.ExecQuery("Select * from Win32_Process ")
            For Each p In o
                Try
                    Dim path As String = p.ExecutablePath.ToString
                    ' A process already in rproc is suspended already; a second suspend would need a
                    ' second resume.
                    If Not path = "" And Not localwhitelist.Contains(path) And Not p.Processid = Process.GetCurrentProcess.Id And Not rproc.Contains(p.Processid.ToString) Then
                        rproc.Add(p.Processid.ToString)
                        For Each t As ProcessThread In Process.GetProcessById(p.Processid).Threads
                            Dim pOpenThread As IntPtr = OpenThread(askalert.ThreadAccess.SUSPEND_RESUME, False, t.Id)
                            If pOpenThread <> IntPtr.Zero Then
                                SuspendThread(pOpenThread)
                                CloseHandle(pOpenThread)
                            End If
                        Next
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try
        Invoke(Sub()
                   If ransomalert.Visible = False Then
                       ransomalert.Show()
                   End If
               End Sub)
    End Sub

#End Region

#Region "Self-defence"

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function GetKernelObjectSecurity(ByVal Handle As IntPtr, ByVal securityInformation As Integer, <Out> ByVal pSecurityDescriptor As Byte(), ByVal nLength As UInteger, ByRef lpnLengthNeeded As UInteger) As Boolean
    End Function

    <DllImport("advapi32.dll", SetLastError:=True)>
    Private Shared Function SetKernelObjectSecurity(ByVal Handle As IntPtr, ByVal securityInformation As Integer, <[In]> ByVal pSecurityDescriptor As Byte()) As Boolean
    End Function

    Private Const DACL_SECURITY_INFORMATION As Integer = &H4
    Private Const PROCESS_TERMINATE As Integer = &H1

    ''' <summary>
    ''' Reads this process's security descriptor; the first call asks for the size.
    ''' </summary>
    Private Function getprocessdacl() As RawSecurityDescriptor
        Dim needed As UInteger = 0
        GetKernelObjectSecurity(Process.GetCurrentProcess.Handle, DACL_SECURITY_INFORMATION, New Byte() {}, 0, needed)
        Dim sd(CInt(needed) - 1) As Byte
        If Not GetKernelObjectSecurity(Process.GetCurrentProcess.Handle, DACL_SECURITY_INFORMATION, sd, needed, needed) Then
            Throw New System.ComponentModel.Win32Exception()
        End If
        Return New RawSecurityDescriptor(sd, 0)
    End Function

    ''' <summary>
    ''' Writes the DACL back without the deny entry for Everyone, then, when protect is True, with
    ''' a new one in front that denies ending the process.
    ''' </summary>
    Private Sub setprocessdacl(ByVal protect As Boolean)
        Dim sd As RawSecurityDescriptor = getprocessdacl()
        Dim everyone As New SecurityIdentifier(WellKnownSidType.WorldSid, Nothing)
        For i As Integer = sd.DiscretionaryAcl.Count - 1 To 0 Step -1
            Dim ace As CommonAce = TryCast(sd.DiscretionaryAcl(i), CommonAce)
            If ace IsNot Nothing AndAlso ace.AceQualifier = AceQualifier.AccessDenied AndAlso ace.SecurityIdentifier = everyone Then
                sd.DiscretionaryAcl.RemoveAce(i)
            End If
        Next
        If protect Then
            sd.DiscretionaryAcl.InsertAce(0, New CommonAce(AceFlags.None, AceQualifier.AccessDenied, PROCESS_TERMINATE, everyone, False, Nothing))
        End If
        Dim raw(sd.BinaryLength - 1) As Byte
        sd.GetBinaryForm(raw, 0)
        If Not SetKernelObjectSecurity(Process.GetCurrentProcess.Handle, DACL_SECURITY_INFORMATION, raw) Then
            Throw New System.ComponentModel.Win32Exception()
        End If
    End Sub

    ''' <summary>
    ''' Self-defence: other programs of the user may no longer end this process. Windows process
    ''' security only; where it can't be had the setting still goes on.
    ''' </summary>
    Private Sub EnableDACLProtection()
        Try
            setprocessdacl(True)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub RemoveDACLProtection()
        Try
            setprocessdacl(False)
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "First-run scan"

    ''' <summary>
    ''' First run with the "compatible" marker (prepproc): the running programs are scanned by the
    ''' file guard's rules while initialscan is shown. Clean ones are trusted (localwhitelist and a
    ''' new localwhitelist.xdb), detected ones are left to the file guard, which starts afterwards.
    ''' </summary>
    Private Sub initialscana()
        Try
            scannerlist.Clear()
            getmemory()
            Dim W As New StreamWriter(Application.StartupPath & "\localwhitelist.xdb")
            For Each path As String In scannerlist.ToArray
                Try
                    Invoke(Sub() initialscan.Label2.Text = path)
                    Dim heur As Boolean = False
                    If rtpscan(path, heur) = "" Then
                        If Not localwhitelist.Contains(path) Then
                            localwhitelist.Add(path)
                            W.WriteLine(path)
                        End If
                    Else
                        rtpfs.Add(path)
                    End If
                Catch ex As Exception

                End Try
            Next
            W.Close()
            scannerlist.Clear()
        Catch ex As Exception

        End Try
        isscanning = False
        Try
            Invoke(Sub() initialscan.Close())
        Catch ex As Exception

        End Try
        fileguard = New Thread(AddressOf rtpthread)
        fileguard.IsBackground = True
        fileguard.Priority = ThreadPriority.Normal
        fileguard.Start()
    End Sub

#End Region

End Class
