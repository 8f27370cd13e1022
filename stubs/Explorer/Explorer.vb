' Stand-in for Explorer.exe, the Windows shell: a host program that is not rebuilt. Started to
' refresh My Computer, it exits at once.
Module Explorer
    Sub Main()
    End Sub
End Module
