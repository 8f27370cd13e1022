Option Strict Off
Option Explicit On
''' <summary>
''' Queries, starts and stops a Windows service through the service control manager of the named
''' computer; an empty ComputerName is this machine.
''' </summary>
Module Module1
    ''' <summary>
    ''' Each handle is opened with only the right its operation needs: the manager with connect, and
    ''' the service with query, start or stop.
    ''' </summary>
    Private Const SC_MANAGER_CONNECT As Integer = &H1
    Private Const SERVICE_QUERY_STATUS As Integer = &H4
    Private Const SERVICE_START As Integer = &H10
    Private Const SERVICE_STOP As Integer = &H20
    ''' <summary>
    ''' This is the control code sent to ControlService, not an access right, although it has the
    ''' same value as SC_MANAGER_CONNECT.
    ''' </summary>
    Private Const SERVICE_CONTROL_STOP As Integer = &H1

    ''' <summary>
    ''' Returns the service's state word, such as "Stopped" or "Running", or "" when the service
    ''' can't be reached.
    ''' </summary>
    Public Function ServiceStatus(ByVal ComputerName As String, ByVal ServiceName As String) As String
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim status As SERVICE_STATUS
        ' Set first, so that a failed open or query returns the empty string.
        ServiceStatus = ""
        hSCManager = OpenSCManager(ComputerName, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager = 0 Then Exit Function
        hService = OpenService(hSCManager, ServiceName, SERVICE_QUERY_STATUS)
        If hService <> 0 Then
            If QueryServiceStatus(hService, status) <> 0 Then
                ' Only states 1 to 7 are mapped; any other value leaves the result "".
                Select Case status.dwCurrentState
                    Case 1
                        ServiceStatus = "Stopped"
                    Case 2
                        ServiceStatus = "Start Pending"
                    Case 3
                        ServiceStatus = "Stop Pending"
                    Case 4
                        ServiceStatus = "Running"
                    Case 5
                        ServiceStatus = "Continue Pending"
                    Case 6
                        ServiceStatus = "Pause Pending"
                    Case 7
                        ServiceStatus = "Paused"
                End Select
            End If
            ' The service handle is closed before the manager handle it was opened through.
            CloseServiceHandle(hService)
        End If
        CloseServiceHandle(hSCManager)
    End Function

    Public Sub ServiceStart(ByVal ComputerName As String, ByVal ServiceName As String)
        Dim hSCManager As Integer
        Dim hService As Integer
        hSCManager = OpenSCManager(ComputerName, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager = 0 Then Exit Sub
        hService = OpenService(hSCManager, ServiceName, SERVICE_START)
        If hService <> 0 Then
            ' No start arguments are passed (count 0, vector 0), and the Sub returns nothing
            ' either way.
            StartService(hService, 0, 0)
            CloseServiceHandle(hService)
        End If
        CloseServiceHandle(hSCManager)
    End Sub

    Public Sub ServiceStop(ByVal ComputerName As String, ByVal ServiceName As String)
        Dim hSCManager As Integer
        Dim hService As Integer
        Dim status As SERVICE_STATUS
        hSCManager = OpenSCManager(ComputerName, vbNullString, SC_MANAGER_CONNECT)
        If hSCManager = 0 Then Exit Sub
        hService = OpenService(hSCManager, ServiceName, SERVICE_STOP)
        If hService <> 0 Then
            ' Only the stop request is sent; the Sub does not wait for the Stopped state, and the
            ' status that the call fills in is not read.
            ControlService(hService, SERVICE_CONTROL_STOP, status)
            CloseServiceHandle(hService)
        End If
        CloseServiceHandle(hSCManager)
    End Sub
End Module
