' Stand-in for the drive functions of kernel32.dll. The drives are the letters that setup maps to
' folders (HKLM\SYSTEM\MountedDevices): each is a fixed drive whose volume label is its folder's
' name, whose serial number is derived from the folder, and whose size and free space are those of
' the file system that holds the folder. An unmapped letter fails as on Windows.
Imports System.Security.Cryptography

Namespace Stubs
    Public Module Kernel32
        Private Const DRIVE_NO_ROOT_DIR As Integer = 1
        Private Const DRIVE_FIXED As Integer = 3

        ' The folder that a drive letter (the first character of a path) is mapped to, or Nothing.
        Friend Function DriveFolder(ByVal path As String) As String
            If String.IsNullOrEmpty(path) Then Return Nothing
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(MountedDevicesKey)
                Return CStr(key?.GetValue("\DosDevices\" & UCase(path.Substring(0, 1)) & ":"))
            End Using
        End Function

        Public Function GetLogicalDriveStrings(ByVal nBufferLength As Integer, ByRef lpBuffer As String) As Integer
            Dim drives As String = ""
            For Each letter As Char In "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                If DriveFolder(letter) IsNot Nothing Then drives &= letter & ":\" & vbNullChar
            Next
            If drives.Length + 1 > nBufferLength Then Return drives.Length + 1
            lpBuffer = Fill(lpBuffer, drives)
            Return drives.Length
        End Function

        Public Function GetDriveType(ByVal nDrive As String) As Integer
            Return If(DriveFolder(nDrive) Is Nothing, DRIVE_NO_ROOT_DIR, DRIVE_FIXED)
        End Function

        Public Function GetVolumeInformation(ByVal lpRootPathName As String, ByRef lpVolumeNameBuffer As String, ByVal nVolumeNameSize As Integer, ByRef lpVolumeSerialNumber As Integer, ByRef lpMaximumComponentLength As Integer, ByRef lpFileSystemFlags As Integer, ByRef lpFileSystemNameBuffer As String, ByVal nFileSystemNameSize As Integer) As Integer
            Dim folder As String = DriveFolder(lpRootPathName)
            If folder Is Nothing Then Return 0
            Dim label As String = Path.GetFileName(folder)
            If label.Length >= nVolumeNameSize OrElse nFileSystemNameSize <= 4 Then Return 0
            lpVolumeNameBuffer = Fill(lpVolumeNameBuffer, label)
            lpFileSystemNameBuffer = Fill(lpFileSystemNameBuffer, "NTFS")
            Using md5 As MD5 = MD5.Create()
                lpVolumeSerialNumber = BitConverter.ToInt32(md5.ComputeHash(Text.Encoding.UTF8.GetBytes(folder)), 0)
            End Using
            lpMaximumComponentLength = 255
            Return 1
        End Function

        Public Function GetDiskFreeSpaceEx(ByVal lpDirectoryName As String, ByRef lpFreeBytesAvailableToCaller As Long, ByRef lpTotalNumberOfBytes As Long, ByRef lpTotalNumberOfFreeBytes As Long) As Long
            Dim folder As String = DriveFolder(lpDirectoryName)
            If folder Is Nothing Then Return 0
            ' The mount point with the longest path that holds the folder.
            Dim inside As String = folder.TrimEnd("/"c) & "/"
            Dim holder As DriveInfo = Nothing
            Dim holderRoot As String = ""
            For Each drive As DriveInfo In DriveInfo.GetDrives()
                Dim root As String = drive.RootDirectory.FullName.TrimEnd("/"c) & "/"
                If inside.StartsWith(root, StringComparison.Ordinal) AndAlso root.Length > holderRoot.Length Then
                    holder = drive
                    holderRoot = root
                End If
            Next
            lpFreeBytesAvailableToCaller = holder.AvailableFreeSpace
            lpTotalNumberOfBytes = holder.TotalSize
            lpTotalNumberOfFreeBytes = holder.TotalFreeSpace
            Return 1
        End Function

        ' Writes the text and its closing null over the start of a string buffer, as the API does.
        Private Function Fill(ByVal buffer As String, ByVal text As String) As String
            Return text & vbNullChar & If(buffer?.Length > text.Length + 1, buffer.Substring(text.Length + 1), "")
        End Function
    End Module
End Namespace
