' TEMPORARY scaffold for the gaps of area 'ui': delete this file when the real code is written.
Public Class login
    Inherits Form
    Public formw As String
End Class
Public Class Buypro
    Inherits Form
    Public formw As String
End Class
Public Class managelicense
    Inherits Form
    Public formw As String
End Class
Public Class About
    Inherits Form
    Public formw As String
End Class
