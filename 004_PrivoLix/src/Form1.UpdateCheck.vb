Imports System.Net
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.IO.Compression
Imports System.ComponentModel
Imports System.Threading
Imports System.Security.AccessControl
Imports System.Security.Principal
Imports System.Net.Mail
Imports System.Net.Security
Imports ElneNor


Partial Public Class Form1
    Inherits Form
    ''' <summary>
    ''' Writes one scan report to
    ''' logs\scanlog&lt;day&gt;-&lt;month&gt;-&lt;year&gt;-&lt;time&gt;.txt under the program
    ''' folder. The time uses the 12-hour "h-mm-ss" form with no AM or PM, so a scan at 14:07:09
    ''' gives "2-07-09". The writer opens in append mode, so a report that lands on an existing name
    ''' is added to its end.
    ''' </summary>
    Private Sub savelog()
        Try
            Dim filelog As New StreamWriter(Application.StartupPath & "\logs\scanlog" & Now.Day & "-" & Now.Month & "-" & Now.Year & "-" & TimeOfDay.ToString("h-mm-ss") & ".txt", True)
            filelog.WriteLine(scanreport)
            filelog.WriteLine(datetime1 & " " & Now)
            filelog.WriteLine(scannedfiles + " " + scanned)
            ' The threat count is the number of rows in ListView1, so this must run while the list
            ' still holds this scan's results.
            filelog.WriteLine(detectedthreats & " " & ListView1.Items.Count)
            For Each item As ListViewItem In ListView1.Items
                ' Each result row is written as its first column and its second column joined by
                ' "|".
                filelog.WriteLine(item.Text + "|" + item.SubItems(1).Text)
            Next
            filelog.WriteLine("--------------------------------------------------------------------------")
            filelog.Close()
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Reports a scan summary to the dashboard only when both pro and dashboard are True. With the
    ''' default settings pro is False, so nothing is sent.
    ''' </summary>
    Private Sub publiclog()
        Try
            If My.Settings.pro = True And My.Settings.dashboard = True Then
                Dim PROSCAN As New WebClient
                PROSCAN.Headers("content-type") = "application/x-www-form-urlencoded"
                PROSCAN.UseDefaultCredentials = True
                ' UploadString blocks the caller until the server answers. The body carries the
                ' license key, the current time as text, the scanned count and the row count of
                ' ListView1 as form fields. Any network error falls into the empty Catch.
                PROSCAN.UploadString("http://login.avvendor.example/procscan.php", "key=" & My.Settings.license & "&data=" & Now & "&scan=" & scanned & "&det=" & ListView1.Items.Count)
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Starts a manual database update on a background thread, but only after the password, scan
    ''' and caption checks pass.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' The password prompt appears only when a password is set and update protection is on.
        ' login is shown modally with formw "update", and updallow is read after the dialog
        ' closes.
        If My.Settings.passwordset = True Then
            If My.Settings.protectupdate = True Then
                login.formw = "update"
                login.ShowDialog()
                If updallow = False Then
                    MsgBox(accessdenied, MsgBoxStyle.Exclamation, Text)
                    Exit Sub
                End If
                ' updallow is put back to False once it has been used, so the next click asks for
                ' the password again.
                updallow = False
            End If
        End If
        ' This check runs after the password prompt, and an update is refused while a scan is
        ' running.
        If isscanning = True Then
            MsgBox(Inprogress, MsgBoxStyle.Information, Text)
            Exit Sub
        End If
        ' The caption guards against a second run. While an update is going, the caption reads
        ' updatingcap with a counter, so a click does nothing until the caption is updatecap
        ' again, as Button11_Click sets it.
        If Button5.Text = updatecap Then
            Button5.Text = updatingcap + "0/9"
            Button5.Width = 103
            Button5.Height = 70
            Button5.TextAlign = ContentAlignment.TopCenter
            Button11.Visible = True
            ' silent "2" marks a manual run. checkupdate then starts the updater when the program
            ' version differs. Outside automode, it also shows dbupdated when all lists are
            ' current.
            silent = "2"
            updatework = New Thread(AddressOf checkupdate)
            ' As a background thread, it does not keep the process alive when the window closes.
            updatework.IsBackground = True
            updatework.Priority = ThreadPriority.AboveNormal
            updatework.Start()
        End If
    End Sub
    ''' <summary>
    ''' Cancels a running update. cancelbtn is read by checkupdate between its steps and by each
    ''' download completion handler, which then deletes its temporary file instead of applying it.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Button11.Enabled = False
        cancelbtn = True
        ' Each updatec flag is False only between the start of its list's download and its
        ' completion handler, so CancelAsync goes only to the clients that checkupdate started.
        If mupdatec = False Then
            mdownload.CancelAsync()
        End If
        If dupdatec = False Then
            ddownload.CancelAsync()
        End If
        If hupdatec = False Then
            hdownload.CancelAsync()
        End If
        If h2updatec = False Then
            h2download.CancelAsync()
        End If
        If wupdatec = False Then
            wdownload.CancelAsync()
        End If
        If wupdatec2 = False Then
            wdownload2.CancelAsync()
        End If
        If vendorupdatec = False Then
            vendordownload.CancelAsync()
        End If
        If regupdatec = False Then
            regdownload.CancelAsync()
        End If
        If compupdatec = False Then
            compdownload.CancelAsync()
        End If
        ' Restoring the taller, bottom-aligned button and the updatecap caption re-arms
        ' Button5_Click, which starts an update only when the caption equals updatecap.
        Button5.Width = 103
        Button5.TextAlign = ContentAlignment.BottomCenter
        Button5.Height = 93
        Button11.Enabled = True
        Button11.Visible = False
        Label42.Text = updateneed
        Button5.Text = updatecap

        actioncentercheck()
    End Sub
    ''' <summary>
    ''' Runs on the thread started by Button5_Click, and every control change goes through Me.Invoke
    ''' to the window's thread. updnumber counts the lists found current or downloaded, out of nine.
    ''' </summary>
    Private Sub checkupdate()
        updnumber = 0
        ' There is one flag per list. True means the stored version text equals the server's text
        ' exactly.
        Dim maindbok As Boolean = False
        Dim dailydbok As Boolean = False
        Dim heurdbok As Boolean = False
        Dim heur2dbok As Boolean = False
        Dim wlok As Boolean = False
        Dim wlok2 As Boolean = False
        Dim reglok As Boolean = False
        Dim malvendorok As Boolean = False
        Dim complok As Boolean = False
        Me.Invoke(Sub() Checkupdateinterface())
        ' Cancel is checked before any network call, so a cancel pressed at once makes no request.
        If cancelbtn = True Then
            Me.Invoke(Sub() CancelUpdateMessage())
            Exit Sub
        End If
        Try
            Dim cvupdate As New WebClient
            Dim cv As String = cvupdate.DownloadString("http://avvendor.example/download/amv.txt")
            ' A reply longer than 15 characters is not taken as a version string. Such a reply
            ' ends the update with the internetcheck message.
            If cv.Length > 15 Then
                MsgBox(internetcheck, MsgBoxStyle.Critical, vbNullString)
                Me.Invoke(Sub() CancelUpdateMessage())
                Exit Sub
            End If
            ' Any difference from ProductVersion counts, not only a higher version. The whole
            ' program-version check sits in a Try whose empty Catch lets a failed request pass on
            ' to the list checks.
            If Not Application.ProductVersion = cv Then
                ' Each comparison is evaluated before "= True", so this reads as silent being "1"
                ' or "2".
                If silent = "1" = True Or silent = "2" = True Then
                    Me.Invoke(Sub() NewVersionAvailable())
                Else
                    Label42.Text = updateneed
                    actioncentercheck()
                End If

            End If
        Catch ex As Exception
        End Try
        If cancelbtn = True Then
            Me.Invoke(Sub() CancelUpdateMessage())
            Exit Sub
        End If
        Try
            Dim maindbcheck As New WebClient
            ' The main list is the only check whose failure ends the update. The later checks show
            ' the error and leave their flag False, which sends that list to the download phase.
            Dim maindbversion As String = maindbcheck.DownloadString("http://cloud.avvendor.example/database/maindb.txt")
            ' Example: the stored "1" (the setting's default) against a server text of "57"
            ' differs, so mupd becomes "57" and viruslist.xdb is downloaded. Once it is copied,
            ' maindb is "57", and the next check counts the list as current.
            If My.Settings.maindb = maindbversion Then
                maindbok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() MainDB())
            Else
                ' The server's version text is held in mupd until mdownload_DownloadFileCompleted
                ' has copied the new list. Only then is it stored in My.Settings.maindb.
                mupd = maindbversion
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
            Me.Invoke(Sub() CancelUpdateMessage())
            Exit Sub
        End Try
        ' Each following block has the same shape: a match counts toward the nine, and a
        ' difference keeps the server text in that list's variable for its completion handler.
        Try
            Dim dailydbcheck As New WebClient
            Dim dailydbversion As String = dailydbcheck.DownloadString("http://cloud.avvendor.example/database/dailydb.txt")
            If My.Settings.dailydb = dailydbversion Then
                dailydbok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() DailyDB())
            Else
                dupd = dailydbversion
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        Try
            Dim heurversiondb As New WebClient
            Dim heurdb As String = heurversiondb.DownloadString("http://cloud.avvendor.example/database/heurdb.txt")
            If My.Settings.heurlist = heurdb Then
                heurdbok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() heurdb1())
            Else
                hupd = heurdb
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        Try
            Dim heurversiondb2 As New WebClient
            Dim heurdb2 As String = heurversiondb2.DownloadString("http://cloud.avvendor.example/database/heurdb2.txt")
            If My.Settings.heurlist2 = heurdb2 Then
                heur2dbok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() heurdb12())
            Else
                h2upd = heurdb2
            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try

        Try
            Dim whitel As New WebClient
            Dim wld As String = whitel.DownloadString("http://cloud.avvendor.example/database/wv.txt")
            If My.Settings.whitelist = wld Then
                wlok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() Whitelistdb())
            Else
                whiteupd = wld
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        ' The daily whitelist's server text is kept in whiteupd2, which
        ' wdownload2_DownloadFileCompleted stores once the copy succeeds.
        Try
            Dim whitel2 As New WebClient
            Dim wld2 As String = whitel2.DownloadString("http://cloud.avvendor.example/database/dailywv.txt")
            If My.Settings.whitelist2 = wld2 Then
                wlok2 = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() Whitelistdb2())
            Else
                whiteupd2 = wld2
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        Try
            Dim rv As New WebClient
            Dim rvd As String = rv.DownloadString("http://cloud.avvendor.example/database/rv.txt")
            If My.Settings.reglist = rvd Then
                reglok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() rvdb())
            Else
                regupd = rvd
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        Try
            Dim vendor As New WebClient
            Dim vendd As String = vendor.DownloadString("http://cloud.avvendor.example/database/vendornumber.txt")
            If My.Settings.malvendor = vendd Then
                malvendorok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() VendorDB())
            Else
                vendorupd = vendd
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        Try
            Dim comp As New WebClient
            Dim compd As String = comp.DownloadString("http://cloud.avvendor.example/database/compv.txt")
            If My.Settings.complist = compd Then
                complok = True
                updnumber = updnumber + 1
                Me.Invoke(Sub() Compdb())
            Else
                compupd = compd
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        ' Every operand is Boolean, so the trailing "= True" changes nothing. This branch runs
        ' only when all nine flags are True, meaning no download is needed.
        If maindbok And dailydbok And heur2dbok And heurdbok And wlok And reglok And malvendorok And wlok2 And complok = True Then
            ' loaddb and checkdb run here on the worker thread, not through Invoke. corrupt is set
            ' to 0 just before checkdb runs.
            loaddb()
            corrupt = 0
            checkdb()
            Me.Invoke(Sub() applychanges())
            Me.Invoke(Sub() undovisual())
            ' dbupdated is shown only for a manual run (silent "2") and only when automode is off.
            If My.Settings.automode = False Then
                If silent = "2" = True Then
                    Me.Invoke(Sub() dbupdated())
                End If
            End If
            If silent = "1" = True Then
                Try
                    Me.Invoke(Sub() silentupdate())
                Catch ex As Exception
                End Try
            End If
            Me.Invoke(Sub() updateincrement())
            ' ls is changed only on this fully current path, so a run that has to download lists
            ' does not set the last-success time here.
            My.Settings.ls = Now
            Me.Invoke(Sub() lastsuc())
        Else
            ' A cancel pressed during the checks ends the run here, before any download starts.
            If cancelbtn = True Then
                Me.Invoke(Sub() CancelUpdate2())
                Exit Sub
            End If
            ' Each list that did not match has its download started on the window's thread, so its
            ' WebClient raises the completion event on that thread as well. Its updatec flag goes
            ' False to mark the download as running for Button11_Click.
            If maindbok = False Then
                Me.Invoke(Sub() mainupdate())
                mupdatec = False
            End If
            If dailydbok = False Then
                dupdatec = False
                Me.Invoke(Sub() dailyupdate())
            End If
            If heurdbok = False Then
                hupdatec = False
                Me.Invoke(Sub() hupdate())
            End If
            If heur2dbok = False Then
                h2updatec = False
                Me.Invoke(Sub() h2update())
            End If
            If wlok = False Then
                wupdatec = False
                Me.Invoke(Sub() wlupdate())
            End If
            If wlok2 = False Then
                wupdatec2 = False
                Me.Invoke(Sub() wlupdatedaily())
            End If
            If reglok = False Then
                regupdatec = False
                Me.Invoke(Sub() rvupdate())
            End If
            If malvendorok = False Then
                vendorupdatec = False
                Me.Invoke(Sub() vendorupdate())
            End If
            If complok = False Then
                compupdatec = False
                Me.Invoke(Sub() compupdate())
            End If
            ' This runs right after the needed downloads are started. Their results arrive later,
            ' in the completion handlers below.
            Me.Invoke(Sub() updatefailed())
        End If
    End Sub
    ''' <summary>
    ''' Applies the downloaded daily list. The handlers below follow the same steps, each with its
    ''' own file, flag and held version.
    ''' </summary>
    Private Sub ddownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles ddownload.DownloadFileCompleted
        ' After a cancel, the temporary file is removed and the flag is set so nothing waits on
        ' this list. The counter and the stored version stay as they were.
        If cancelbtn = True Then
            dupdatec = True
            If File.Exists(Application.StartupPath + "\database\dailylist2.xdb") Then
                File.Delete(Application.StartupPath + "\database\dailylist2.xdb")
            End If
            Exit Sub
        End If
        ' The counter advances whether the download succeeded or failed, so it counts finished
        ' downloads rather than successful ones.
        updnumber = updnumber + 1
        Me.Invoke(Sub() DailyUpdate2())
        Try
            ' A failed download leaves the list and its version as they were: the next update
            ' fetches it again.
            If e.Error IsNot Nothing Then Throw e.Error
            ' This list is read whole as text and written back as text. The handlers below copy
            ' the file's bytes with File.Copy instead.
            Dim dupd2 As String = File.ReadAllText(Application.StartupPath + "\database\dailylist2.xdb")
            File.WriteAllText(Application.StartupPath + "\database\dailylist.xdb", dupd2)
            ' dupd reaches the setting only after the write returned, because the Throw above and
            ' any error in the write jump past this line.
            My.Settings.dailydb = dupd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        ' Runs on both success and failure. File.Delete does not throw when the file is already
        ' gone.
        File.Delete(Application.StartupPath + "\database\dailylist2.xdb")
        ' Set last, so code waiting on the flag sees the list as done only after its files are
        ' settled.
        dupdatec = True
    End Sub
    ''' <summary>
    ''' Same steps for the main list: viruslist2.xdb replaces viruslist.xdb, and mupd becomes
    ''' maindb.
    ''' </summary>
    Private Sub mdownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles mdownload.DownloadFileCompleted
        If cancelbtn = True Then
            mupdatec = True
            If File.Exists(Application.StartupPath + "\database\viruslist2.xdb") Then
                File.Delete(Application.StartupPath + "\database\viruslist2.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        Me.Invoke(Sub() mainupdate2())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            ' The overwrite argument lets the copy replace the live list. If the copy throws, the
            ' version assignment below is skipped as well.
            File.Copy(Application.StartupPath + "\database\viruslist2.xdb", Application.StartupPath + "\database\viruslist.xdb", True)
            My.Settings.maindb = mupd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\viruslist2.xdb")
        mupdatec = True
    End Sub

    Private Sub hdownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles hdownload.DownloadFileCompleted
        If cancelbtn = True Then
            hupdatec = True
            If File.Exists(Application.StartupPath + "\database\heurlist2.xdb") Then
                File.Delete(Application.StartupPath + "\database\heurlist2.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        ' The counter step goes through heurdb1, the same step the version check uses for a
        ' current list.
        Me.Invoke(Sub() heurdb1())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            File.Copy(Application.StartupPath + "\database\heurlist2.xdb", Application.StartupPath + "\database\heurlist.xdb", True)
            My.Settings.heurlist = hupd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\heurlist2.xdb")
        hupdatec = True
    End Sub

    ''' <summary>
    ''' Same steps for heurblist.xdb, whose held version h2upd becomes heurlist2.
    ''' </summary>
    Private Sub h2download_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles h2download.DownloadFileCompleted
        If cancelbtn = True Then
            h2updatec = True
            If File.Exists(Application.StartupPath + "\database\heurblist2.xdb") Then
                File.Delete(Application.StartupPath + "\database\heurblist2.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        Me.Invoke(Sub() heur2dbupdate())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            File.Copy(Application.StartupPath + "\database\heurblist2.xdb", Application.StartupPath + "\database\heurblist.xdb", True)
            My.Settings.heurlist2 = h2upd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\heurblist2.xdb")
        h2updatec = True
    End Sub
    ''' <summary>
    ''' Same steps for malvendor.xdb, whose held version vendorupd becomes malvendor.
    ''' </summary>
    Private Sub vendordownload_DownloadFileCompleted(sender As Object, e As AsyncCompletedEventArgs) Handles vendordownload.DownloadFileCompleted
        If cancelbtn = True Then
            vendorupdatec = True
            If File.Exists(Application.StartupPath + "\database\malvendor2.xdb") Then
                File.Delete(Application.StartupPath + "\database\malvendor2.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        Me.Invoke(Sub() vendorupdate2())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            File.Copy(Application.StartupPath + "\database\malvendor2.xdb", Application.StartupPath + "\database\malvendor.xdb", True)
            My.Settings.malvendor = vendorupd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\malvendor2.xdb")
        vendorupdatec = True
    End Sub

    ''' <summary>
    ''' Same steps for whitelist.xdb, whose held version whiteupd becomes whitelist.
    ''' </summary>
    Private Sub wdownload_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles wdownload.DownloadFileCompleted
        If cancelbtn = True Then
            wupdatec = True
            If File.Exists(Application.StartupPath + "\database\whitelist2.xdb") Then
                File.Delete(Application.StartupPath + "\database\whitelist2.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        Me.Invoke(Sub() whitelistupdate2())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            File.Copy(Application.StartupPath + "\database\whitelist2.xdb", Application.StartupPath + "\database\whitelist.xdb", True)
            My.Settings.whitelist = whiteupd
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\whitelist2.xdb")
        wupdatec = True
    End Sub

    Private Sub wdownload2_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles wdownload2.DownloadFileCompleted
        If cancelbtn = True Then
            wupdatec2 = True
            If File.Exists(Application.StartupPath + "\database\whitelist22.xdb") Then
                File.Delete(Application.StartupPath + "\database\whitelist22.xdb")
            End If
            Exit Sub
        End If
        updnumber = updnumber + 1
        Me.Invoke(Sub() whitelistupdate22())
        Try
            If e.Error IsNot Nothing Then Throw e.Error
            ' The temporary name whitelist22.xdb does not follow this list's own name: both the
            ' server file and the live file are dailywl.xdb.
            File.Copy(Application.StartupPath + "\database\whitelist22.xdb", Application.StartupPath + "\database\dailywl.xdb", True)
            My.Settings.whitelist2 = whiteupd2
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, vbNullString)
        End Try
        File.Delete(Application.StartupPath + "\database\whitelist22.xdb")
        wupdatec2 = True
    End Sub

End Class
