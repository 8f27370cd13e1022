' Setup: leaves this machine as Windows and the MySAN installer would, for the program and the
' stand-ins: the theme setting, the Common Files folder on C:, a connection name for each network
' adapter, drives C:, D: and E: mapped to folders, the configuration folder with its files, and the
' "Mibenix MySAN" service, registered and stopped. Values that exist already stay as they are.
' Run by the start and test commands with the state folder as its argument.
Namespace Stubs
    Module Setup
        Friend Const NetworkKey As String = "SYSTEM\CurrentControlSet\Control\Network\{4D36E972-E325-11CE-BFC1-08002BE10318}"
        Friend Const MountedDevicesKey As String = "SYSTEM\MountedDevices"
        Friend Const ConfKey As String = "SOFTWARE\Mibenix Data Systems, Inc.\mysan"

        Sub Main(ByVal args As String())
            Dim state As String = Path.GetFullPath(args(0))
            SetDefault(Registry.CurrentUser, "Software\Microsoft\Windows\CurrentVersion\ThemeManager", "ThemeActive", "1")
            SetDefault(Registry.LocalMachine, "SOFTWARE\Microsoft\Windows\CurrentVersion", "CommonFilesDir", "C:\Program Files\Common Files")
            For Each nic As Net.NetworkInformation.NetworkInterface In Adapters()
                SetDefault(Registry.LocalMachine, NetworkKey & "\" & nic.Id & "\Connection", "Name", nic.Name)
            Next
            For Each drive As String In {"C:System", "D:Data1", "E:Data2"}
                Directory.CreateDirectory(SetDefault(Registry.LocalMachine, MountedDevicesKey, "\DosDevices\" & drive.Substring(0, 2), Path.Combine(state, "drives", drive.Substring(2))))
            Next
            Dim conf As String = SetDefault(Registry.LocalMachine, ConfKey, "ConfFilesDir", Path.Combine(state, "drives", "System", "Program Files", "Mibenix", "MySAN"))
            Directory.CreateDirectory(conf)
            For Each file As String In {"mysan.conf:ServerIP=", "initiators.conf:", "targets.conf:"}
                Dim parts As String() = file.Split(":"c)
                Dim filePath As String = Path.Combine(conf, parts(0))
                If Not IO.File.Exists(filePath) Then IO.File.WriteAllText(filePath, If(parts(1) = "", "", parts(1) & vbCrLf))
            Next
            SetDefault(Registry.LocalMachine, ServicesKey & "Mibenix MySAN", "DisplayName", "Mibenix MySAN")
            SetDefault(Registry.LocalMachine, ServicesKey & "Mibenix MySAN", "CurrentState", SERVICE_STOPPED)
        End Sub

        ' Sets the value where it does not exist yet, and returns the value in force.
        Private Function SetDefault(ByVal hive As RegistryKey, ByVal keyName As String, ByVal name As String, ByVal value As Object) As Object
            Using key As RegistryKey = hive.CreateSubKey(keyName)
                If key.GetValue(name) Is Nothing Then key.SetValue(name, value)
                Return key.GetValue(name)
            End Using
        End Function
    End Module
End Namespace
