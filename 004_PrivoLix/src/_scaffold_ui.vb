' TEMPORARY scaffold for the gaps of area 'ui': delete this file when the real code is written.
Partial Public Class Form1
    Friend Function InitializeComponent(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function actioncentercheck(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend Function verifyTask(ParamArray a() As Object) As Object
        Throw New NotImplementedException
    End Function
    Friend hbar As Control
    Friend quar As Control
    Friend setngs As Control
    Friend reports As Control
End Class
