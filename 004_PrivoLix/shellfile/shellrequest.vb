' Explorer's "Scan with" commands, which loadsettings and load_lng register: "shellfile.exe" "%1"
' for a file and "shellfolder.exe" "%1" for a folder (each path quoted), both built from this file. Each hands the
' clicked path on to the running program, whose Timer6 scans what %AppData%\privolix\
' rightclickscanfil.xdb (files) or rightclickscanfol.xdb (folders) holds: paths, each followed by "|".
Module shellrequest
#If FOLDER Then
    Const request As String = "rightclickscanfol.xdb"
#Else
    Const request As String = "rightclickscanfil.xdb"
#End If

    Sub Main(ByVal args() As String)
        Dim folder As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "privolix")
        IO.Directory.CreateDirectory(folder)
        ' %1 is quoted in the command, so the path comes as one argument; a path given unquoted,
        ' as several arguments, is joined again.
        IO.File.AppendAllText(IO.Path.Combine(folder, request), String.Join(" ", args) & "|")
    End Sub
End Module
