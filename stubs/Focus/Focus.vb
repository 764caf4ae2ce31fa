' Stand-in for Focus.exe, the outside program that KBFocusDemo installs and runs: it appends one line to
' Focus.log beside itself, with the arguments it was given and the files in the config folder beside it, and exits.
Module Focus
    Sub Main(args As String())
        Dim here = AppDomain.CurrentDomain.BaseDirectory
        Dim config = IO.Path.Combine(here, "config")
        Dim files = If(IO.Directory.Exists(config), IO.Directory.GetFiles(config).Select(AddressOf IO.Path.GetFileName), {})
        IO.File.AppendAllText(IO.Path.Combine(here, "Focus.log"), String.Join(" ", args) & " | config: " & String.Join(" ", files) & vbNewLine)
    End Sub
End Module
