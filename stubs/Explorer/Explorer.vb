' Stand-in for Explorer.exe, the Windows shell: a host program that is not rebuilt. Started to
' refresh My Computer, it stays for a while, as the shell does, so that the program finds it
' running when it lists the processes; then it exits.
Module Explorer
    Sub Main()
        Threading.Thread.Sleep(10000)
    End Sub
End Module
