Imports System.IO
Imports Microsoft.Win32
Imports System.Net
Public Class uninstaller
    Dim uninstalled As String = "Telvevik has been uninstalled successfully"
    Dim contextmenuitem As String = "telvevik_context"
    Dim cdrive As String = Path.GetPathRoot(Application.StartupPath)
    Private Sub uninstaller_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The borderless 10x10 form sits off-screen and is hidden at once, so nothing shows while
        ' the uninstall runs.
        Me.Location = New Point(-20, -20)
        Me.ShowInTaskbar = False
        Me.Hide()
        Dim lcode As String
        Dim langfile As StreamReader
        If File.Exists(Application.StartupPath + "\currentlng.dat") Then
            langfile = New StreamReader(Application.StartupPath + "\currentlng.dat")
        Else
            ' With neither language file present, translation is skipped and the built-in English
            ' message is kept.
            If Not File.Exists(Application.StartupPath + "\lng") Then GoTo exitlanguage
            langfile = New StreamReader(Application.StartupPath + "\lng")
        End If
        ' The code names the language file without the whitespace or line end around it.
        lcode = langfile.ReadToEnd.Trim
        langfile.Close()
        Dim lang As StreamReader
        lang = New StreamReader(Application.StartupPath + "\language\" + lcode + ".lng")
        Dim lng_text As String
        lng_text = lang.ReadToEnd
        lang.Close()
        Dim coords As String()
        Dim parts As String()
        Dim placement As String
        Dim checkFlag As String
        Try
            ' The NewLine string is converted to its first character, so lines are split on CR
            ' only; the Trim below removes the LF left at each line start.
            For Each line As String In lng_text.Split(Environment.NewLine)
                ' A literal \n in the language file becomes a real line break, so one line can
                ' hold multi-line text.
                line = line.Trim.Replace( _
                  "\n", vbCrLf)
                If line.Length = 0 Then
                    'Do nothing
                Else
                    'ætextu a leleget vetleszje  
                    If checkFlag <> 1 Then
                        'Ekkor írhatu az értéket
                        If line.Contains("[") Then
                            'Vanu nyitott tag ebbenu a sorba
                            If (line.Contains(Me.Name)) Then
                                'Benne vagyu az eeknek a lngban leírva, tovább románhatsz , magyarázat nincs 
                                'Oké, írhatok textet
                                checkFlag = 1
                            Else
                                'Ellenke
                                checkFlag = 0
                            End If
                        Else
                            'Nem vezérlsort vizsgálok
                            checkFlag = 0
                        End If
                    End If
                    If placement <> 1 Then
                        'Ekkor ellenrzi, hogy az áthelyezési szekciba vagy-
                        If line.Contains("[") Then
                            'Nyitott tag ebben a sorban
                            If (line = "[" & Me.Name & "_placement]") Then
                                'Hát van
                                placement = 1
                                checkFlag = 0
                            Else
                                placement = 0
                            End If
                        Else
                            'Nem vezérlsort vizsgálok
                            placement = 0
                        End If
                    End If
                    If line.Contains("[") Then
                        'Vanu nyitott tag ebbenu a sorba
                        If (line.Contains(Me.Name)) Then
                            'Benne vagyu az eeknek a lngban leírva, tovább románhatsz , magyarázat nincs 
                            'Oké, írhatok textet
                            checkFlag = 1
                        Else
                            'Ellenke
                            checkFlag = 0
                        End If
                    End If
                    ' This runs after the header check above, so the "[uninstaller_placement]"
                    ' header, which also contains the form name, ends in placement mode with text
                    ' mode turned off.
                    If line.Contains("[") Then
                        'Hát van
                        If (line = "[" & Me.Name & "_placement]") Then
                            placement = 1
                            checkFlag = 0
                        Else
                            placement = 0
                        End If
                    End If
                    If placement = 1 Then
                        If line <> "[" & Me.Name & "_placement]" Then
                            ' Placement lines look like "name=x,y". For example, "label1=12,40"
                            ' moves label1 to (12,40). A line without "=" or "," throws, and the
                            ' outer Catch then stops parsing all remaining lines.
                            parts = line.Split("=")
                            Dim findcontrol() As Control = Me.Controls.Find(parts(0), True)
                            coords = parts(1).Split(",")
                            'Unbox parameters ,textbehelyezés mindig egy sorban m'ködünk egyébként
                            If findcontrol.Count = 1 Then
                                'Jó a nv azaz megltuk a ket
                                findcontrol(0).Location = New Point(CInt(coords(0)), CInt(coords(1)))
                                'Nincs több dolgunk az áthelyezéssel, ezért a következ sor rögtön más kezel szekciót jelöl          
                            End If
                        End If
                    End If

                    ' A header line splits into one element and matches no control, so parts(1)
                    ' is never read for it. Text is cut at a second "=", because only the first
                    ' two parts are used.
                    If checkFlag = 1 Then
                        'Ebben az esetben feloldjuk a beállítást
                        'Mondaniasat, hogy a következ sor majd egy lng változó nevét és értéket tulajdonít neki
                        'Ha nincs értk adva, akkor nem tulajdonit semmit
                        parts = line.Split("=")
                        ' mezu nevevan
                        Dim findcontrol() As Control = Me.Controls.Find(parts(0), True)
                        If findcontrol.Count = 1 Then
                            findcontrol(0).Text = parts(1)
                        End If
                        Select Case parts(0)
                            ' This key replaces the message shown once removal is finished.
                            Case "uninstalled"
                                uninstalled = parts(1)
                        End Select
                    End If
                End If
            Next
        Catch ex As Exception
        End Try
exitlanguage:
        'Uninstall
        Try
            ' Processes are stopped first so their files are not locked when deleted. A Kill that
            ' throws (the process has just ended) does not keep the rest from being stopped.
            For Each p As Process In Process.GetProcesses
                Try
                    If p.ProcessName = "Telvevik Anti-Malware" Then p.Kill()
                    If p.ProcessName = "xvirusstart" Then p.Kill()
                    If p.ProcessName = "xvirusupdate" Then p.Kill()
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception
        End Try
        Try
            deleteStartupEntry()
        Catch ex As Exception
        End Try
        Try
            ' cdrive is the root of the uninstaller's drive, such as "C:\" giving "C:\telvevik".
            Directory.Delete(cdrive + "telvevik", True)
        Catch ex As Exception
        End Try
        Try
            If File.Exists(cdrive + "startup.xml") Then
                File.Delete(cdrive + "startup.xml")
            End If
        Catch ex As Exception
        End Try
        Try
            Shell("SchTasks /Delete /TN ""Telvevik startup"" /F", AppWinStyle.Hide)
        Catch ex As Exception
        End Try
        Try
            Dim val As String
            Dim WebClient As WebClient
            ' The license must be read before the Uninstall key is deleted below. If the key is
            ' missing, OpenSubKey returns Nothing, the call throws, and nothing is posted.
            val = CStr(My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall\Telvevik Anti-Malware", True).GetValue("License"))
            WebClient = New System.Net.WebClient
            WebClient.Headers("content-type") = "application/x-www-form-urlencoded"
            WebClient.UseDefaultCredentials = True
            WebClient.UploadString("http://login.telvevik.example/removelic.php", "data=" + val)
        Catch ex As Exception

        End Try
        Try
            ' False makes a missing key not an error.
            My.Computer.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Uninstall", True).DeleteSubKey("Telvevik Anti-Malware", False)
        Catch ex As Exception
        End Try
        Try
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("*\shell\" + contextmenuitem, False)
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree("Folder\shell\" + contextmenuitem, False)
        Catch ex As Exception
        End Try
        Try
            Dim startMenuPath As String = Environment.GetFolderPath(Environment.SpecialFolder.StartMenu)
            File.Delete(startMenuPath + "\Telvevik.lnk")
        Catch ex As Exception
        End Try
        Try
            Dim desktopPath As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            File.Delete(desktopPath + "\Telvevik.lnk")
        Catch ex As Exception
        End Try
        Try
            Dim appDataLoc As String
            appDataLoc = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) + "\Telvevik"
            If Directory.Exists(appDataLoc) Then
                ' Only subfolders whose path contains this text are removed; other content under
                ' \Telvevik stays.
                For Each TelvevikDir As String In Directory.GetDirectories(appDataLoc)
                    If TelvevikDir.Contains("Telvevik_Anti-Malware") Then
                        Directory.Delete(TelvevikDir, True)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        Try
            Dim appDataLoc As String
            appDataLoc = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) + "\Telvevik"
            If Directory.Exists(appDataLoc) Then
                For Each TelvevikDir As String In Directory.GetDirectories(appDataLoc)
                    If TelvevikDir.Contains("Telvevik_Anti-Malware") Then
                        Directory.Delete(TelvevikDir, True)
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
        ' The message blocks until dismissed, and the install folder still exists at this point.
        MsgBox(uninstalled, MsgBoxStyle.Information)
        Try
            'Delete the directory through a batch process
            'Start a command line, this will let the file be deleted in 1 secs:
            Dim systemX86 As String = Environment.GetFolderPath(Environment.SpecialFolder.SystemX86)
            Dim psi As New ProcessStartInfo

            psi.UseShellExecute = True

            psi.WindowStyle = ProcessWindowStyle.Hidden

            'set the cmd.exe arguments:
            psi.Arguments = "/C " + _
             "ping 192.0.2.2 -n 1 -w 1000 > nul" + _
             "&" + "RD /S /Q """ + Application.StartupPath + """"

            psi.FileName = systemX86 & "\cmd.exe"

            Process.Start(psi)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Application.Exit()
        End Try
        ' The process must end promptly for RD to be able to remove its own folder.
        Application.Exit()
    End Sub
    Public Sub deleteStartupEntry()
        ' A missing Run key yields Nothing, and the error from that is ignored.
        On Error Resume Next
        My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Run", True).DeleteValue("Xvirusstart", False)
    End Sub
End Class
