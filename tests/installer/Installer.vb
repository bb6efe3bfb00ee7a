' A test's stand-in for the downloaded installer: it records the arguments it was started with.
Module Installer
    Sub Main(args As String())
        ' Written beside and then moved, so a test that sees the file sees its whole text.
        Dim record As String = Reflection.Assembly.GetEntryAssembly().Location & ".args"
        IO.File.WriteAllText(record & ".part", String.Join(" ", args))
        IO.File.Move(record & ".part", record)
    End Sub
End Module
