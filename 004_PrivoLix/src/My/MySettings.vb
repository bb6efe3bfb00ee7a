Namespace My

    ' The user settings PrivoLix keeps; the defaults are the ones Button21_Click restores.
    Partial Friend NotInheritable Class MySettings

        ''' <summary>
        ''' Text setting with default "High Priority". Because it is a string, any reader has to
        ''' match its exact text.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("High Priority")>  _
        Public Property scanprior() As String
            Get
                ' The base indexer looks up the key "scanprior" and returns Object, and CType
                ' turns that into the String the property declares. The key must stay identical to
                ' the property name, because the base class throws for an unknown key.
                Return CType(Me("scanprior"),String)
            End Get
            Set
                Me("scanprior") = value
            End Set
        End Property

        ''' <summary>
        ''' Language name stored as text, with default "English".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("English")>  _
        Public Property lang() As String
            Get
                Return CType(Me("lang"),String)
            End Get
            Set
                Me("lang") = value
            End Set
        End Property

        ''' <summary>
        ''' Default False. In checkupdate, True suppresses the dbupdated message after a manual run
        ''' that found every list current.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property automode() As Boolean
            Get
                Return CType(Me("automode"),Boolean)
            End Get
            Set
                Me("automode") = value
            End Set
        End Property

        ''' <summary>
        ''' Default False. Button5_Click shows the login dialog only when this and protectupdate are
        ''' both True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property passwordset() As Boolean
            Get
                Return CType(Me("passwordset"),Boolean)
            End Get
            Set
                Me("passwordset") = value
            End Set
        End Property

        ''' <summary>
        ''' Text level with default "High". It is separate from the Boolean scan switches below.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("High")>  _
        Public Property scanhlevel() As String
            Get
                Return CType(Me("scanhlevel"),String)
            End Get
            Set
                Me("scanhlevel") = value
            End Set
        End Property

        ''' <summary>
        ''' Text setting with default "Clean".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Clean")>  _
        Public Property fgaction() As String
            Get
                Return CType(Me("fgaction"),String)
            End Get
            Set
                Me("fgaction") = value
            End Set
        End Property

        ''' <summary>
        ''' Schedule interval stored as text, with default "Weekly". It sits beside the Boolean sche
        ''' switch, which defaults to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("Weekly")>  _
        Public Property schetime() As String
            Get
                Return CType(Me("schetime"),String)
            End Get
            Set
                Me("schetime") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True, one of the protect switches.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protectlicense() As Boolean
            Get
                Return CType(Me("protectlicense"),Boolean)
            End Get
            Set
                Me("protectlicense") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True, but it has no effect in Button5_Click until passwordset is also True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protectupdate() As Boolean
            Get
                Return CType(Me("protectupdate"),Boolean)
            End Get
            Set
                Me("protectupdate") = value
            End Set
        End Property

        ''' <summary>
        ''' Default False. publiclog sends only when this and dashboard are both True, so with the
        ''' defaults nothing is sent.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property pro() As Boolean
            Get
                Return CType(Me("pro"),Boolean)
            End Get
            Set
                Me("pro") = value
            End Set
        End Property

        ''' <summary>
        ''' Text level with default "High".
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("High")>  _
        Public Property fghlevel() As String
            Get
                Return CType(Me("fghlevel"),String)
            End Get
            Set
                Me("fghlevel") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True, like the other protect switches.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protectshields() As Boolean
            Get
                Return CType(Me("protectshields"),Boolean)
            End Get
            Set
                Me("protectshields") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protectscan() As Boolean
            Get
                Return CType(Me("protectscan"),Boolean)
            End Get
            Set
                Me("protectscan") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protecthistory() As Boolean
            Get
                Return CType(Me("protecthistory"),Boolean)
            End Get
            Set
                Me("protecthistory") = value
            End Set
        End Property

        ''' <summary>
        ''' Size limit stored as text with a unit suffix, default "25MB". A reader has to parse it
        ''' before using it as a number.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("25MB")>  _
        Public Property scansize() As String
            Get
                Return CType(Me("scansize"),String)
            End Get
            Set
                Me("scansize") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True, kept apart from the text setting scanprior.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property scanpriort() As Boolean
            Get
                Return CType(Me("scanpriort"),Boolean)
            End Get
            Set
                Me("scanpriort") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property protectsettings() As Boolean
            Get
                Return CType(Me("protectsettings"),Boolean)
            End Get
            Set
                Me("protectsettings") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True. On its own it sends nothing from publiclog, because pro defaults to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property dashboard() As Boolean
            Get
                Return CType(Me("dashboard"),Boolean)
            End Get
            Set
                Me("dashboard") = value
            End Set
        End Property

        ''' <summary>
        ''' One of the three shields read by actioncentercheck. With fileguard and netguard also at
        ''' their default True, the home page starts in the green state.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property behguard() As Boolean
            Get
                Return CType(Me("behguard"),Boolean)
            End Get
            Set
                Me("behguard") = value
            End Set
        End Property

        ''' <summary>
        ''' Second shield for actioncentercheck. Turning only this off moves the status to the
        ''' orange partial state.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property fileguard() As Boolean
            Get
                Return CType(Me("fileguard"),Boolean)
            End Get
            Set
                Me("fileguard") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property fgsound() As Boolean
            Get
                Return CType(Me("fgsound"),Boolean)
            End Get
            Set
                Me("fgsound") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property scanlog() As Boolean
            Get
                Return CType(Me("scanlog"),Boolean)
            End Get
            Set
                Me("scanlog") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property password() As String
            Get
                Return CType(Me("password"),String)
            End Get
            Set
                Me("password") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property firewall() As Boolean
            Get
                Return CType(Me("firewall"),Boolean)
            End Get
            Set
                Me("firewall") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of the daily whitelist. checkupdate compares it with dailywv.txt, and
        ''' wdownload2_DownloadFileCompleted replaces it with whiteupd2 after the copy to
        ''' dailywl.xdb succeeds. The default "1" means any server text other than exactly "1"
        ''' triggers a download on the first check.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property whitelist2() As String
            Get
                Return CType(Me("whitelist2"),String)
            End Get
            Set
                Me("whitelist2") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of whitelist.xdb. It is compared with wv.txt and replaced by whiteupd once
        ''' wdownload's copy succeeds.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property whitelist() As String
            Get
                Return CType(Me("whitelist"),String)
            End Get
            Set
                Me("whitelist") = value
            End Set
        End Property

        ''' <summary>
        ''' Default True. updateincrement calls savelogupd only while this is on, and only after a
        ''' run that found every list current.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property updatelog() As Boolean
            Get
                Return CType(Me("updatelog"),Boolean)
            End Get
            Set
                Me("updatelog") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property update() As Boolean
            Get
                Return CType(Me("update"),Boolean)
            End Get
            Set
                Me("update") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property sche() As Boolean
            Get
                Return CType(Me("sche"),Boolean)
            End Get
            Set
                Me("sche") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property scansizet() As Boolean
            Get
                Return CType(Me("scansizet"),Boolean)
            End Get
            Set
                Me("scansizet") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property scanheur() As Boolean
            Get
                Return CType(Me("scanheur"),Boolean)
            End Get
            Set
                Me("scanheur") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property scanexe() As Boolean
            Get
                Return CType(Me("scanexe"),Boolean)
            End Get
            Set
                Me("scanexe") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property rightclickscan() As Boolean
            Get
                Return CType(Me("rightclickscan"),Boolean)
            End Get
            Set
                Me("rightclickscan") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of the registry list. checkupdate compares it with rv.txt and holds a
        ''' differing server value in regupd.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property reglist() As String
            Get
                Return CType(Me("reglist"),String)
            End Get
            Set
                Me("reglist") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property ransomproc() As Boolean
            Get
                Return CType(Me("ransomproc"),Boolean)
            End Get
            Set
                Me("ransomproc") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of malvendor.xdb. It is compared with vendornumber.txt and replaced by
        ''' vendorupd after vendordownload's copy succeeds.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property malvendor() As String
            Get
                Return CType(Me("malvendor"),String)
            End Get
            Set
                Me("malvendor") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of viruslist.xdb, compared with maindb.txt. A failure to fetch that file is
        ''' the only list-check failure that ends the whole update.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property maindb() As String
            Get
                Return CType(Me("maindb"),String)
            End Get
            Set
                Me("maindb") = value
            End Set
        End Property

        ''' <summary>
        ''' Date of the last fully current update. checkupdate sets it to Now only on that path, and
        ''' lastsuc shows it after lastupdcheck.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1/1/2000 12:00:00 AM")>  _
        Public Property ls() As Date
            Get
                Return CType(Me("ls"),Date)
            End Get
            Set
                Me("ls") = value
            End Set
        End Property

        ''' <summary>
        ''' Date setting, read through CType like ls.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1/1/2000 12:00:00 AM")>  _
        Public Property lastautoscan() As Date
            Get
                Return CType(Me("lastautoscan"),Date)
            End Get
            Set
                Me("lastautoscan") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of heurblist.xdb. It is compared with heurdb2.txt and replaced by h2upd
        ''' after h2download's copy succeeds.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property heurlist2() As String
            Get
                Return CType(Me("heurlist2"),String)
            End Get
            Set
                Me("heurlist2") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of heurlist.xdb. It is compared with heurdb.txt and replaced by hupd after
        ''' hdownload's copy succeeds.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property heurlist() As String
            Get
                Return CType(Me("heurlist"),String)
            End Get
            Set
                Me("heurlist") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property fgaccess() As Boolean
            Get
                Return CType(Me("fgaccess"),Boolean)
            End Get
            Set
                Me("fgaccess") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of dailylist.xdb. It is compared with dailydb.txt and replaced by dupd once
        ''' ddownload's text write has returned.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property dailydb() As String
            Get
                Return CType(Me("dailydb"),String)
            End Get
            Set
                Me("dailydb") = value
            End Set
        End Property

        ''' <summary>
        ''' Version text of the component list. checkupdate compares it with compv.txt and holds a
        ''' differing server value in compupd.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
        Public Property complist() As String
            Get
                Return CType(Me("complist"),String)
            End Get
            Set
                Me("complist") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property cleanauto() As Boolean
            Get
                Return CType(Me("cleanauto"),Boolean)
            End Get
            Set
                Me("cleanauto") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True, as are bgscript, bgcloud and bgselfdef. bgsound defaults to False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bgstartup() As Boolean
            Get
                Return CType(Me("bgstartup"),Boolean)
            End Get
            Set
                Me("bgstartup") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property bgsound() As Boolean
            Get
                Return CType(Me("bgsound"),Boolean)
            End Get
            Set
                Me("bgsound") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bgscript() As Boolean
            Get
                Return CType(Me("bgscript"),Boolean)
            End Get
            Set
                Me("bgscript") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bgcloud() As Boolean
            Get
                Return CType(Me("bgcloud"),Boolean)
            End Get
            Set
                Me("bgcloud") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property startup() As Boolean
            Get
                Return CType(Me("startup"),Boolean)
            End Get
            Set
                Me("startup") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property fwsound() As Boolean
            Get
                Return CType(Me("fwsound"),Boolean)
            End Get
            Set
                Me("fwsound") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property fgsizet() As Boolean
            Get
                Return CType(Me("fgsizet"),Boolean)
            End Get
            Set
                Me("fgsizet") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property fgheur() As Boolean
            Get
                Return CType(Me("fgheur"),Boolean)
            End Get
            Set
                Me("fgheur") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default False.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
        Public Property fgexe() As Boolean
            Get
                Return CType(Me("fgexe"),Boolean)
            End Get
            Set
                Me("fgexe") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property bgselfdef() As Boolean
            Get
                Return CType(Me("bgselfdef"),Boolean)
            End Get
            Set
                Me("bgselfdef") = value
            End Set
        End Property

        ''' <summary>
        ''' Boolean default True.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property first() As Boolean
            Get
                Return CType(Me("first"),Boolean)
            End Get
            Set
                Me("first") = value
            End Set
        End Property

        ''' <summary>
        ''' Size limit stored as text with a unit suffix, default "10MB", compared with the "25MB"
        ''' default of scansize.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("10MB")>  _
        Public Property fgsize() As String
            Get
                Return CType(Me("fgsize"),String)
            End Get
            Set
                Me("fgsize") = value
            End Set
        End Property

        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property protime() As String
            Get
                Return CType(Me("protime"),String)
            End Get
            Set
                Me("protime") = value
            End Set
        End Property

        ''' <summary>
        ''' Third shield for actioncentercheck. All three off gives the red state.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
        Public Property netguard() As Boolean
            Get
                Return CType(Me("netguard"),Boolean)
            End Get
            Set
                Me("netguard") = value
            End Set
        End Property

        ''' <summary>
        ''' Sent as the key field by publiclog.
        ''' </summary>
        <Global.System.Configuration.UserScopedSettingAttribute(),  _
         Global.System.Configuration.DefaultSettingValueAttribute("")>  _
        Public Property license() As String
            Get
                Return CType(Me("license"),String)
            End Get
            Set
                Me("license") = value
            End Set
        End Property

        ' Mono's settings provider writes a setting that still holds its default as an empty
        ' value, which then reads back empty: each one is assigned again so that its value is
        ' written.
        Public Overrides Sub Save()
            ' Loops over the loaded property values. Assigning PropertyValue through its setter
            ' marks that value as changed, so the provider writes it even when it equals its
            ' default.
            For Each v As Global.System.Configuration.SettingsPropertyValue In PropertyValues
                v.PropertyValue = v.PropertyValue
            Next
            ' The base Save runs only after the loop, so every value is already marked when the
            ' provider writes.
            MyBase.Save()
        End Sub
    End Class
End Namespace
