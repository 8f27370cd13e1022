' Stand-in for the service control functions of advapi32.dll: a service control manager for this
' machine. A service is registered as a key under HKLM\SYSTEM\CurrentControlSet\Services; its state
' is kept there too, so it persists between starts. The services themselves (the "Mibenix MySAN"
' server for other machines) are not rebuilt: starting one only marks it running.
Namespace Stubs
    Public Structure SERVICE_STATUS
        Public dwServiceType As Integer
        Public dwCurrentState As Integer
        Public dwControlsAccepted As Integer
        Public dwWin32ExitCode As Integer
        Public dwServiceSpecificExitCode As Integer
        Public dwCheckPoint As Integer
        Public dwWaitHint As Integer
    End Structure

    Public Module Advapi32
        Friend Const ServicesKey As String = "SYSTEM\CurrentControlSet\Services\"
        Friend Const SERVICE_STOPPED As Integer = 1
        Private Const SERVICE_RUNNING As Integer = 4
        Private Const SERVICE_WIN32_OWN_PROCESS As Integer = &H10
        Private Const SERVICE_CONTROL_STOP As Integer = 1

        ' Open openHandles: 0 is never handed out; a manager's handle maps to "".
        Private ReadOnly openHandles As New Dictionary(Of Integer, String)
        Private lastHandle As Integer

        Private Function NewHandle(ByVal name As String) As Integer
            lastHandle += 1
            openHandles(lastHandle) = name
            Return lastHandle
        End Function

        ''' <summary>
        ''' Any machine other than this one gives 0 here, while the real OpenSCManager connects to
        ''' the remote machine's service control manager; the access argument is ignored.
        ''' </summary>
        Public Function OpenSCManager(ByVal lpMachineName As String, ByVal lpDatabaseName As String, ByVal dwDesiredAccess As Integer) As Integer
            ' Only this machine's manager can be reached.
            If Not String.IsNullOrEmpty(lpMachineName) AndAlso lpMachineName <> "." AndAlso
                StrComp(lpMachineName.TrimStart("\"c), Environment.MachineName, CompareMethod.Text) <> 0 Then Return 0
            Return NewHandle("")
        End Function

        Public Function OpenService(ByVal hSCManager As Integer, ByVal lpServiceName As String, ByVal dwDesiredAccess As Integer) As Integer
            If Not openHandles.ContainsKey(hSCManager) OrElse openHandles(hSCManager) <> "" Then Return 0
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesKey & lpServiceName)
                If key Is Nothing Then Return 0
            End Using
            Return NewHandle(lpServiceName)
        End Function

        Public Function CloseServiceHandle(ByVal hSCObject As Integer) As Integer
            Return If(openHandles.Remove(hSCObject), 1, 0)
        End Function

        Public Function QueryServiceStatus(ByVal hService As Integer, ByRef lpServiceStatus As SERVICE_STATUS) As Integer
            If Not IsService(hService) Then Return 0
            lpServiceStatus = New SERVICE_STATUS With {.dwServiceType = SERVICE_WIN32_OWN_PROCESS, .dwCurrentState = State(hService)}
            Return 1
        End Function

        ''' <summary>
        ''' The state becomes running at once and nothing is launched, while the real StartService
        ''' starts the service's process and reports it as start-pending first.
        ''' </summary>
        Public Function StartService(ByVal hService As Integer, ByVal dwNumServiceArgs As Integer, ByVal lpServiceArgVectors As Integer) As Integer
            If Not IsService(hService) OrElse State(hService) <> SERVICE_STOPPED Then Return 0
            SetState(hService, SERVICE_RUNNING)
            Return 1
        End Function

        ''' <summary>
        ''' Only the stop control is accepted in this stub, while the real ControlService also takes
        ''' pause, continue and interrogate codes.
        ''' </summary>
        Public Function ControlService(ByVal hService As Integer, ByVal dwControl As Integer, ByRef lpServiceStatus As SERVICE_STATUS) As Integer
            If Not IsService(hService) OrElse dwControl <> SERVICE_CONTROL_STOP OrElse State(hService) <> SERVICE_RUNNING Then Return 0
            SetState(hService, SERVICE_STOPPED)
            Return QueryServiceStatus(hService, lpServiceStatus)
        End Function

        Private Function IsService(ByVal handle As Integer) As Boolean
            Return openHandles.ContainsKey(handle) AndAlso openHandles(handle) <> ""
        End Function

        Private Function State(ByVal hService As Integer) As Integer
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesKey & openHandles(hService))
                Return CInt(key.GetValue("CurrentState", SERVICE_STOPPED))
            End Using
        End Function

        Private Sub SetState(ByVal hService As Integer, ByVal value As Integer)
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ServicesKey & openHandles(hService), True)
                key.SetValue("CurrentState", value, RegistryValueKind.DWord)
            End Using
        End Sub
    End Module
End Namespace
