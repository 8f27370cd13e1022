Option Strict Off
Option Explicit On
Partial Friend Class MySAN
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Form_Initialize_Renamed()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents legalLabel As System.Windows.Forms.Label
    Public WithEvents copyRights As System.Windows.Forms.Label
    Public WithEvents MibenixImage As System.Windows.Forms.PictureBox
    Public WithEvents supporLabel As System.Windows.Forms.Label
    Public WithEvents SupportLinkLabel As System.Windows.Forms.Label
    Public WithEvents storageLabel As System.Windows.Forms.Label
    Public WithEvents mibenixLinkLabel As System.Windows.Forms.Label
    Public WithEvents CityLabel As System.Windows.Forms.Label
    Public WithEvents AreaLabel As System.Windows.Forms.Label
    Public WithEvents CompanyNameLabel As System.Windows.Forms.Label
    Public WithEvents YearLabel As System.Windows.Forms.Label
    Public WithEvents VersionLabel As System.Windows.Forms.Label
    Public WithEvents iscciLabel As System.Windows.Forms.Label
    Public WithEvents NameLabel As System.Windows.Forms.Label
    Public WithEvents _aboutframe_6 As System.Windows.Forms.GroupBox
    Friend WithEvents selectedmysanhost As System.Windows.Forms.TextBox
    Friend WithEvents currentlyassignedhost As System.Windows.Forms.TextBox
#End Region

    Private count As Integer
    Private Const VER_PLATFORM_WIN32_NT As Short = 2
    Private Const KEY_QUERY_VALUE As Short = 1
    Private Const KEY_ENUMERATE_SUB_KEYS As Short = 8
    Private Const KEY_NOTIFY As Short = 16
    Private Const READ_CONTROL As Integer = &H20000
    Private Const SYNCHRONIZE As Integer = &H100000
    Private Const STANDARD_RIGHTS_READ As Integer = &H20000
    Private Const KEY_READ As Boolean = True
    Private Const HKEY_CURRENT_USER As Integer = &H80000001
    Private Const HKEY_LOCAL_MACHINE As Integer = &H80000002
    Private Const ERROR_NONE As Short = 0
    Private Const KEY_GETROOT As Short = 1
    Private Const KEY_GETSUB As Short = 2
    Private Const KEY_GETVALUE As Short = 3
    Private Const KEY_GETREMOTE As Short = 4
    Private Const REG_SZ As Short = 1
    Private Const REG_EXPAND_SZ As Short = 2
    Private Const REG_BINARY As Short = 3
    Private Const REG_DWORD As Short = 4
    Private Const INVALID_HANDLE_VALUE As Integer = -1
    Private Const GENERIC_READ As Integer = &H80000000
    Private Const GENERIC_WRITE As Integer = &H40000000
    Private Const FILE_SHARE_READ As Integer = &H1
    Private Const FILE_SHARE_WRITE As Integer = &H2
    Private Const OPEN_EXISTING As Integer = 3
    Private Const IOCTL_STORAGE_GET_MEDIA_TYPES_EX As Integer = &H2D0C04
    Private Const FILE_DEVICE_CD_ROM As Integer = &H2
    Private Const FILE_DEVICE_DVD As Integer = &H33
    Private Const DRIVE_REMOVABLE As Integer = 2
    Private Const DRIVE_FIXED As Integer = 3
    Private Const DRIVE_REMOTE As Integer = 4
    Private Const DRIVE_CDROM As Integer = 5
    Private Const DRIVE_RAMDISK As Integer = 6
    Private Const LB_SETTABSTOPS As Short = &H192
    Public selectedAdapterIndex As Integer
    Public previouslyAssignedHost As String
    Private i As Short
    Private ITEM_count As Integer
    Private GlobalAdapterCheckVariable As Boolean = True
    Private GlobalCheckEnableVariable As Boolean = True
    Private mysan_loop As Integer
    Private array_count As Integer
    Private hostviewchange As Boolean
    Private selectedInitiator As String
    Private listitemSelect As System.Windows.Forms.ListViewItem
    Private mysanRegistryValue As String
    Private selectedHostName As String
    Private targets_found As Boolean
    Private itemcount As Integer
    Private itemcount2 As Integer
    Private itemcount3 As Integer
    Private ipadd As String
    Private LANEnable As Boolean
    Private DisableVerb As String
    Private ConnectionName As String
    Private EnableVerb As String
    Private connection As String
    Private ShellApp As Shell32.Shell = New Shell32.Shell
    Private ControlPanel As Shell32.Folder
    Private mysanstring(100) As String
    Private FolderItem As Shell32.FolderItem
    Private NetworkFolder As Shell32.Folder
    Private LANConnection As Shell32.FolderItem
    Private MysanSelectedHost As String

    Private Declare Function GetVersionEx Lib "kernel32" Alias "GetVersionExA" (ByRef lpVersionInformation As Object) As Integer
    Private Declare Function RegCloseKey Lib "advapi32.dll" (ByVal hKey As Integer) As Integer
    Private Declare Function RegConnectRegistry Lib "advapi32.dll" Alias "RegConnectRegistryA" (ByVal lpMachineName As String, ByVal hKey As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegOpenKeyEx Lib "advapi32.dll" Alias "RegOpenKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal ulOptions As Integer, ByVal samDesired As Integer, ByRef phkResult As Integer) As Integer
    Private Declare Function RegQueryValueEx Lib "advapi32.dll" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByRef lpData As Object, ByRef lpcbData As Integer) As Integer
    Private Declare Function WinExec Lib "kernel32" (ByVal lpCmdLine As String, ByVal nCmdShow As Short) As Short
    Private Declare Function CreateFile Lib "kernel32" Alias "CreateFileA" (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByRef lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    Private Declare Function DeviceIoControl Lib "kernel32" (ByVal hDrive As Integer, ByVal dwIoControlCode As Integer, ByRef lpInBuffer As Object, ByVal nInBufferSize As Integer, ByRef lpOutBuffer As Object, ByVal nOutBufferSize As Integer, ByRef lpBytesReturned As Integer, ByRef lpOverlapped As Object) As Integer
    Private Declare Function SendMessageArray Lib "user32" Alias "SendMessageA" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wparam As Integer, ByRef lParam As Object) As Integer
    Private Declare Function add_init Lib "mysan.dll" Alias "_add_init@4" (ByVal X As String) As Short
    Private Declare Function add_target Lib "mysan.dll" Alias "_add_target@4" (ByVal X As String) As Short
    Private Declare Function rm_init Lib "mysan.dll" Alias "_rm_init@4" (ByVal X As String) As Short

    <System.STAThread()> _
    Public Shared Sub Main()
        System.Windows.Forms.Application.Run(My.Forms.MySAN)
    End Sub
End Class
