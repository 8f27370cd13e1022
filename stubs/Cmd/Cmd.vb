' Stand-in for cmd.exe, the Windows command interpreter: a host program that is not rebuilt, nor
' are the consoles it would start (Disk Management). It reports the command it was given on
' standard output.
Module Cmd
    Sub Main()
        Console.WriteLine("cmd.exe " & String.Join(" ", Environment.GetCommandLineArgs().Skip(1)))
    End Sub
End Module
