' TEMPORARY scaffold for the gaps of area 'scan': delete this file when the real code is written.
Partial Public Class Form1
    Friend Function foo(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function addlistviewitem(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function startscancon(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function addvirusdb(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function starttimer(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Sub setrl()
    End Sub
    Friend Function checkfile(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function getfilenameonly(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function getfilenameonlywithnoext(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function InlineAssignHelper(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function SaveFromResources(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function loaddb(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function loadwhitelist(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function killps(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function logg(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function savescandash(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function handletray(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Sub adddig()
    End Sub
    Friend Sub addmaly()
    End Sub
    Friend Sub addadw()
    End Sub
    Friend Sub addbig()
    End Sub
    Friend Sub addhit()
    End Sub
    Friend Sub addhitt()
    End Sub
    Friend Sub addbtl()
    End Sub
    Friend Sub addbtt()
    End Sub
    Friend Sub addgoo()
    End Sub
    Friend Sub addk()
    End Sub
    Friend Sub addk2()
    End Sub
    Friend Sub addk3()
    End Sub
    Friend Sub addk5()
    End Sub
    Friend Sub ad4()
    End Sub
    Friend Sub adv()
    End Sub
    Friend Sub adv2()
    End Sub
    Friend Sub adv3()
    End Sub
    Friend Sub adv4()
    End Sub
    Friend Sub adv5()
    End Sub
End Class
Public Delegate Sub MyInvokds_()
Public Delegate Sub MyInvoker()
Public Class ScanItem
    Public owner, path, malw As Object
        Sub invadddig()
        End Sub
        Sub invaddmaly()
        End Sub
        Sub invaddclean()
        End Sub
        Sub invaddt()
        End Sub
    Public Class ExeRule
        Public parent, byt As Object
        Sub invadd()
        End Sub
        Sub invaddbig()
        End Sub
        Sub invaddhit()
        End Sub
        Sub invaddhitt()
        End Sub
    End Class
    Public Class ScriptRule
        Public parent, byt As Object
        Sub invaddbatlow()
        End Sub
        Sub invaddbatt()
        End Sub
    End Class
End Class
Public Class RegItem
    Public owner, ini As Object
        Sub invaddkeylm()
        End Sub
        Sub invaddkeyhku()
        End Sub
        Sub invaddkeyhkcu()
        End Sub
        Sub invaddkeyhkcr()
        End Sub
        Sub invaddkeyhkcc()
        End Sub
        Sub invaddvaluehklm()
        End Sub
        Sub invaddvaluehku()
        End Sub
        Sub invaddvaluehkcu()
        End Sub
        Sub invaddvaluehkcr()
        End Sub
        Sub invaddvaluehkcc()
        End Sub
End Class
Public Class vars
    Public fn, spli As Object
End Class
Public Class vars22
    Public fn, item As Object
    Sub dec()
    End Sub
    Sub dec2()
    End Sub
    Sub dec3()
    End Sub
    Sub dec4()
    End Sub
    Sub dec5()
    End Sub
End Class
Public Class vars2
    Public fn, logpath, comp As Object
    Sub fn2()
    End Sub
    Sub New(o As Object)
    End Sub
    Sub New()
    End Sub
End Class
Public Class vars3
    Public fn, logpath, comp As Object
    Sub fn2()
    End Sub
    Sub New(o As Object)
    End Sub
    Sub New()
    End Sub
End Class
