' Stand-in for comctl32.dll's InitCommonControls: the common controls are Windows Forms' own here,
' so there is nothing to register.
Namespace Stubs
    Public Module Comctl32
        Public Sub InitCommonControls()
        End Sub
    End Module
End Namespace
