' Runs a command line as a hidden child process and streams everything it writes to standard
' output and standard error into a text control on a form. Redirect creates an anonymous pipe,
' hands its write end to the child as both output handles, and closes its own copy of that end. It
' then reads the pipe in chunks and appends each chunk to the control through window messages.
' Reading stops when ReadFile fails, which happens once the child has exited and the pipe is
' empty.
Option Strict Off
Option Explicit On

Imports ComctlLib
Imports Microsoft.VisualBasic.Compatibility
Module Module3
    Private Declare Function CreatePipe Lib "kernel32" (ByRef phReadPipe As Integer, ByRef phWritePipe As Integer, ByRef lpPipeAttributes As SECURITY_ATTRIBUTES, ByVal nSize As Integer) As Integer
    Private Declare Sub GetStartupInfo Lib "kernel32" Alias "GetStartupInfoA" (ByRef lpStartupInfo As STARTUPINFO)
    Private Declare Function CreateProcess Lib "kernel32" Alias "CreateProcessA" (ByVal lpApplicationName As String, ByVal lpCommandLine As String, ByRef lpProcessAttributes As SECURITY_ATTRIBUTES, ByRef lpThreadAttributes As SECURITY_ATTRIBUTES, ByVal bInheritHandles As Integer, ByVal dwCreationFlags As Integer, ByVal lpEnvironment As Integer, ByVal lpCurrentDirectory As String, ByRef lpStartupInfo As STARTUPINFO, ByRef lpProcessInformation As PROCESS_INFORMATION) As Integer
    Private Declare Function SetWindowText Lib "user32" Alias "SetWindowTextA" (ByVal hwnd As Integer, ByVal lpString As String) As Integer
    Private Declare Function ReadFile Lib "kernel32" (ByVal hFile As Integer, ByRef lpBuffer As Byte, ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As Integer) As Integer
    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As Integer, ByVal wMsg As Integer, ByVal wparam As Integer, ByRef lParam As Byte) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' With STARTF_USESHOWWINDOW set, CreateProcess honours wShowWindow, so SW_HIDE keeps the
    ''' child's console window from appearing.
    ''' </summary>
    Private Const STARTF_USESHOWWINDOW As Short = &H1s
    Private Const STARTF_USESTDHANDLES As Short = &H100s
    Private Const SW_HIDE As Short = &H0s
    Private Const EM_SETSEL As Short = &HB1s
    Private Const EM_REPLACESEL As Short = &HC2s
    Private Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Integer
    End Structure
    Private Structure STARTUPINFO
        Dim cb As Integer
        Dim lpReserved As Integer
        Dim lpDesktop As Integer
        Dim lpTitle As Integer
        Dim dwX As Integer
        Dim dwY As Integer
        Dim dwXSize As Integer
        Dim dwYSize As Integer
        Dim dwXCountChars As Integer
        Dim dwYCountChars As Integer
        Dim dwFillAttribute As Integer
        Dim dwFlags As Integer
        Dim wShowWindow As Short
        Dim cbReserved2 As Short
        Dim lpReserved2 As Byte
        Dim hStdInput As Integer
        Dim hStdOutput As Integer
        Dim hStdError As Integer
    End Structure
    Private Declare Function ExecuteExternalFile Lib "D:\Program Files\Microsoft Visual Studio\MyProjects\nee.cpp" Alias " _EDD@4" (ByRef wparam As Object, ByRef iaparm As Object) As String
    Private Structure PROCESS_INFORMATION
        Dim hProcess As Integer
        Dim hThread As Integer
        Dim dwProcessId As Integer
        Dim dwThreadId As Integer
    End Structure
    Private Structure OVERLAPPED
        Dim Internal As Integer
        Dim InternalHigh As Integer
        Dim offset As Integer
        Dim OffsetHigh As Integer
        Dim hEvent As Integer
    End Structure

    ''' <summary>
    ''' objTarget is late bound and must expose an hwnd for an edit-style control, because its text
    ''' is cleared and appended through SetWindowText and edit messages.
    ''' </summary>
    Public Sub Redirect(ByRef cmdLine As String, ByRef objTarget As Object)
        Dim retval As Integer 'Holds number of bytes read by ReadFile()
        Dim ret As Integer
        Dim hReadPipe As Integer
        Dim hWritePipe As Integer
        ' Indices run from 0 to 1024, but at most 1023 bytes are read each time, so at least one
        ' trailing zero byte always ends the text passed to EM_REPLACESEL.
        Dim Buf(1024) As Byte 'Temporary buffer
        Dim security As SECURITY_ATTRIBUTES
        With security
            .nLength = Len(security)
            .lpSecurityDescriptor = 0
            ' The pipe handles must be inheritable, and CreateProcess is also called with
            ' bInheritHandles True, so the child receives the write end.
            .bInheritHandle = True
        End With
        Dim i As PROCESS_INFORMATION
        Dim sec1 As SECURITY_ATTRIBUTES
        With sec1
            .nLength = Len(sec1)
        End With
        Dim s As STARTUPINFO
        Dim sec2 As SECURITY_ATTRIBUTES
        With sec2
            .nLength = Len(sec2)
        End With
        If CreatePipe(hReadPipe, hWritePipe, security, 0) Then
            With s
                .cb = Len(s)
                ' GetStartupInfo copies the current process's settings first, and the output
                ' handles and flags are overwritten afterwards.
                Call GetStartupInfo(s)
                .hStdOutput = hWritePipe
                .hStdError = hWritePipe
                .dwFlags = STARTF_USESTDHANDLES Or STARTF_USESHOWWINDOW

                .wShowWindow = SW_HIDE
            End With
            Dim processcreat As Integer
            processcreat = CreateProcess(Nothing, cmdLine, sec1, sec2, True, 0, 0, Nothing, s, i)
            ' The parent's copy of the write end is closed here. Once the child exits, no writer
            ' is left, so ReadFile fails and the loop below can end instead of blocking forever.
            ret = CloseHandle(hWritePipe)
            If processcreat Then
                ' Clears the control so it shows only this command's output.
                ret = SetWindowText(objTarget.hwnd, "")
                Do
                    ' Zeroing the whole buffer keeps bytes from a longer earlier read from
                    ' trailing after a shorter later one.
                    System.Array.Clear(Buf, 0, Buf.Length)
                    ret = ReadFile(hReadPipe, Buf(0), 1023, retval, 0)
                    If ret Then 'Read some data from the pipe back to the VB form.
                        ' A start of -1 drops any selection, so the replacement inserts at the
                        ' caret instead of overwriting selected text.
                        ret = SendMessage(objTarget.hwnd, EM_SETSEL, -1, 0)
                        ret = SendMessage(objTarget.hwnd, EM_REPLACESEL, 0, Buf(0))
                        ' Lets the form repaint and handle input between reads.
                        System.Windows.Forms.Application.DoEvents()
                    Else 'There was an error or there was no more data to read. Either
                        'way we can exit the loop.
                        ret = CloseHandle(i.hThread)
                        ret = CloseHandle(i.hProcess)
                        Exit Do
                    End If
                Loop
            End If
            ' The read end is closed on both paths, whether or not the process started.
            ret = CloseHandle(hReadPipe)
        End If
    End Sub
End Module
