' TEMPORARY scaffold for the gaps of area 'update': delete this file when the real code is written.
Partial Public Class Form1
    Friend Function Checkupdateinterface(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function CancelUpdateMessage(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function NewVersionAvailable(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function MainDB(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function DailyDB(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function heurdb1(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function heurdb12(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function Whitelistdb(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function Whitelistdb2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function rvdb(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function VendorDB(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function Compdb(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function mainupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function dailyupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function hupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function h2update(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function wlupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function wlupdatedaily(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function rvupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function vendorupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function compupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function updatefailed(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function mainupdate2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function DailyUpdate2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function heur2dbupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function vendorupdate2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function whitelistupdate2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function whitelistupdate22(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function dl(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function dm(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function applychanges(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function undovisual(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function dbupdated(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function silentupdate(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function updateincrement(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function lastsuc(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function CancelUpdate2(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
End Class
