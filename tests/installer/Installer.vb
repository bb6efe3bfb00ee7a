' A test's stand-in for the downloaded installer: it records the arguments it was started with.
Module Installer
    Sub Main(args As String())
        IO.File.WriteAllText(Reflection.Assembly.GetEntryAssembly().Location & ".args", String.Join(" ", args))
    End Sub
End Module
