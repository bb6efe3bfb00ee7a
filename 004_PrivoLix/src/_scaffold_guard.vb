' TEMPORARY scaffold for the gaps of area 'guard': delete this file when the real code is written.
Partial Public Class Form1
    Friend Sub rtpthread()
    End Sub
    Friend Function delab(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function showsmartalert(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function showsmartalertcloud(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function showscriptalert(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function showhidalert(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function showstartalert(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function EnableDACLProtection(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function RemoveDACLProtection(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Sub initialscana()
    End Sub
    Friend Sub firewallengine()
    End Sub
End Class
Public Class initialscan
    Inherits Form
    Public formw As String
End Class
Public Class netmonitor
    Inherits Form
    Public formw As String
End Class
