' Stand-in for WMI's scripting objects (WbemScripting.SWbemLocator, reached with CreateObject),
' serving the Win32_Volume class over the drive letters that setup maps to folders. Format
' empties the drive's folder.
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

Namespace Stubs
    <ProgId("WbemScripting.SWbemLocator")>
    Public Class SWbemLocator
        Public Function ConnectServer(ByVal strServer As String, ByVal strNamespace As String) As SWbemServices
            If strServer <> "." OrElse StrComp(strNamespace, "root\cimv2", CompareMethod.Text) <> 0 Then Throw New COMException("The RPC server is unavailable.")
            Return New SWbemServices
        End Function
    End Class

    Public Class SWbemServices
        ' Answers "Select * from Win32_Volume", optionally "Where Name = '<name>'" (a WQL string, in
        ' which a backslash is doubled).
        Public Function ExecQuery(ByVal strQuery As String) As List(Of Win32_Volume)
            Dim query As Match = Regex.Match(strQuery, "^\s*Select \* from Win32_Volume(?:\s+Where Name\s*=\s*'(.*)')?\s*$", RegexOptions.IgnoreCase)
            If Not query.Success Then Throw New COMException("Invalid query")
            Dim volumes As New List(Of Win32_Volume)
            For Each letter As Char In "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Dim name As String = letter & ":\"
                If DriveFolder(letter) IsNot Nothing AndAlso (Not query.Groups(1).Success OrElse StrComp(query.Groups(1).Value.Replace("\\", "\"), name, CompareMethod.Text) = 0) Then
                    volumes.Add(New Win32_Volume(name))
                End If
            Next
            Return volumes
        End Function
    End Class

    Public Class Win32_Volume
        Public ReadOnly Property Name As String

        Friend Sub New(ByVal Name As String)
            Me.Name = Name
        End Sub

        ' Returns 0 when the volume was formatted.
        Public Function Format(ByVal FileSystem As String, ByVal QuickFormat As Boolean) As Integer
            Dim folder As New DirectoryInfo(DriveFolder(Name))
            For Each entry As FileSystemInfo In folder.GetFileSystemInfos()
                If TypeOf entry Is DirectoryInfo Then CType(entry, DirectoryInfo).Delete(True) Else entry.Delete()
            Next
            Return 0
        End Function
    End Class
End Namespace
