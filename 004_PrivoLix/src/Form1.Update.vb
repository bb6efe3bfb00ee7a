Partial Public Class Form1
    Inherits System.Windows.Forms.Form
#Region "update steps"
    ' The steps below are called by checkupdate and the download handlers through Invoke, so they
    ' run on the window's thread.
    Private Sub Checkupdateinterface()
        ' The repair started by checkdb comes here without the button set up, so the update look
        ' is set here for every kind of update. Timer2 and cancelupd enable ComboBox1 again.
        Button5.Text = updatingcap & "0/9"
        Button5.Width = 103
        Button5.Height = 70
        Button5.TextAlign = ContentAlignment.TopCenter
        Button11.Visible = True
        ComboBox1.Enabled = False
    End Sub
    Private Sub CancelUpdateMessage()
        Label42.Text = updateneed
        actioncentercheck()
        cancelupd()
    End Sub
    Private Sub NewVersionAvailable()
        Try
            ' The updater takes the language from the currentlng.dat that load_lng writes. Path.Combine
            ' gives the path Mono needs to find the updater's .config beside it.
            Process.Start(IO.Path.Combine(Application.StartupPath, "xvirusupdate.exe"))
        Catch ex As Exception
        End Try
    End Sub
    ' A list is current or its download has finished: the counter on Button5 moves on.
    Private Sub updateprogress()
        Button5.Text = updatingcap & updnumber & "/9"
    End Sub
    Private Sub MainDB()
        updateprogress()
    End Sub
    Private Sub DailyDB()
        updateprogress()
    End Sub
    Private Sub heurdb1()
        updateprogress()
    End Sub
    Private Sub heurdb12()
        updateprogress()
    End Sub
    Private Sub Whitelistdb()
        updateprogress()
    End Sub
    Private Sub Whitelistdb2()
        updateprogress()
    End Sub
    Private Sub rvdb()
        updateprogress()
    End Sub
    Private Sub VendorDB()
        updateprogress()
    End Sub
    Private Sub Compdb()
        updateprogress()
    End Sub
    Private Sub mainupdate2()
        updateprogress()
    End Sub
    Private Sub DailyUpdate2()
        updateprogress()
    End Sub
    Private Sub heur2dbupdate()
        updateprogress()
    End Sub
    Private Sub vendorupdate2()
        updateprogress()
    End Sub
    Private Sub whitelistupdate2()
        updateprogress()
    End Sub
    Private Sub whitelistupdate22()
        updateprogress()
    End Sub
    Private Sub dl()
        updateprogress()
    End Sub
    Private Sub dm()
        updateprogress()
    End Sub
    ' A list that differs from the server is fetched under the temporary name its
    ' DownloadFileCompleted handler copies over the live list.
    Private Sub mainupdate()
        mdownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/viruslist.xdb"), Application.StartupPath & "\database\viruslist2.xdb")
    End Sub
    Private Sub dailyupdate()
        ddownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/dailylist.xdb"), Application.StartupPath & "\database\dailylist2.xdb")
    End Sub
    Private Sub hupdate()
        hdownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/heurlist.xdb"), Application.StartupPath & "\database\heurlist2.xdb")
    End Sub
    Private Sub h2update()
        h2download.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/heurblist.xdb"), Application.StartupPath & "\database\heurblist2.xdb")
    End Sub
    Private Sub wlupdate()
        wdownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/whitelist.xdb"), Application.StartupPath & "\database\whitelist2.xdb")
    End Sub
    Private Sub wlupdatedaily()
        wdownload2.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/dailywl.xdb"), Application.StartupPath & "\database\whitelist22.xdb")
    End Sub
    Private Sub rvupdate()
        regdownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/reglist.xdb"), Application.StartupPath & "\database\reglist2.xdb")
    End Sub
    Private Sub vendorupdate()
        vendordownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/malvendor.xdb"), Application.StartupPath & "\database\malvendor2.xdb")
    End Sub
    Private Sub compupdate()
        compdownload.DownloadFileAsync(New Uri("http://cloud.avvendor.example/database/complist.xdb"), Application.StartupPath & "\database\complist2.xdb")
    End Sub
    Private Sub updatefailed()
        ' Not every list was current: the downloads are running and Timer2 waits for their flags.
        Label42.Text = updateneed
        Timer2.Start()
    End Sub
    Private Sub applychanges()
        Label42.Text = updated1
        actioncentercheck()
    End Sub
    Private Sub undovisual()
        cancelupd()
    End Sub
    Private Sub dbupdated()
        msgb.Show()
    End Sub
    Private Sub silentupdate()
        ' Form1_Load leaves prepproc to the start-up update, as Timer2_Tick does after a fetch.
        Try
            prepproc()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub updateincrement()
        If My.Settings.updatelog Then
            savelogupd()
        End If
    End Sub
    Private Sub lastsuc()
        Label5.Text = lastupdcheck & " " & My.Settings.ls
    End Sub
    Private Sub CancelUpdate2()
        CancelUpdateMessage()
    End Sub
#End Region
End Class
