' Stand-in for the Windows shell's automation objects (Shell32, a host program that is not rebuilt
' here). It serves the Control Panel's "Network Connections" folder with this machine's
' connections, named as in the registry, and their "P&roperties" verb, whose DoIt reports the verb
' and the connection on standard output.
Namespace Shell32
    Public Enum ShellSpecialFolderConstants
        ssfCONTROLS = 3
    End Enum

    Public Class Shell
        Public Function [NameSpace](ByVal vDir As Object) As Folder
            If CInt(vDir) <> ShellSpecialFolderConstants.ssfCONTROLS Then Return Nothing
            Dim connections As New Folder
            Using network As RegistryKey = Registry.LocalMachine.OpenSubKey(Stubs.NetworkKey)
                If network IsNot Nothing Then
                    For Each adapter As String In network.GetSubKeyNames()
                        Using connection As RegistryKey = network.OpenSubKey(adapter & "\Connection")
                            If connection IsNot Nothing Then connections.Add(New FolderItem(CStr(connection.GetValue("Name")), Nothing))
                        End Using
                    Next
                End If
            End Using
            Dim controlPanel As New Folder
            controlPanel.Add(New FolderItem("Network Connections", connections))
            Return controlPanel
        End Function
    End Class

    Public Class Folder
        Private ReadOnly list As New List(Of FolderItem)

        Friend Sub Add(ByVal item As FolderItem)
            list.Add(item)
        End Sub

        Public Function Items() As List(Of FolderItem)
            Return list
        End Function
    End Class

    Public Class FolderItem
        Public ReadOnly Property Name As String
        Public ReadOnly Property GetFolder As Folder

        Friend Sub New(ByVal Name As String, ByVal folder As Folder)
            Me.Name = Name
            GetFolder = folder
        End Sub

        Public Function Verbs() As List(Of FolderItemVerb)
            Return New List(Of FolderItemVerb) From {New FolderItemVerb("P&roperties", Name)}
        End Function
    End Class

    Public Class FolderItemVerb
        Public ReadOnly Property Name As String
        Private ReadOnly item As String

        Friend Sub New(ByVal Name As String, ByVal item As String)
            Me.Name = Name
            Me.item = item
        End Sub

        Public Sub DoIt()
            Console.WriteLine("Shell32 DoIt: " & Name & " " & item)
        End Sub
    End Class
End Namespace

' Stand-in for shell32.dll's ShellExecute: the desktop's handler for files and URLs is a host
' program, so the request (verb and file or URL) is reported on standard output.
Namespace Stubs
    Public Module Shell32Dll
        ' Any value above 32 means success.
        Private Const Done As Integer = 33

        Public Function ShellExecute(ByVal hWnd As Integer, ByVal ipoperation As String, ByVal ipfile As String, ByVal ipParameters As String, ByVal ipdirectory As String, ByVal nshowcmd As Integer) As Integer
            Console.WriteLine("ShellExecute: " & If(ipoperation, "open") & " " & ipfile)
            Return Done
        End Function
    End Module
End Namespace
