' Confirms and carries out the formatting of a drive chosen in the main form's target list, then
' registers that drive as a target and hides its letter from the shell. OKButton_Click reads the
' letter from the focused list item and quick-formats the matching volume through WMI. Only when
' the format returns 0 does it call add_target and then addremove. Cancel and closing the window
' instead undo the dialog state. addremove reads the current-user NoDrives mask with RegValue,
' sets or clears the letter's bit, writes the mask back with WriteToRegistry and restarts
' Explorer.
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Friend Class Warning
	Inherits System.Windows.Forms.Form
	Dim ch As String
	Private Declare Function SHFormatDrive Lib "Shell32.dll" (ByVal hWnd As Integer, ByVal Drive As Short, ByVal fmtID As Short, ByVal Options As Short) As Integer
    ''' <summary>
    ''' Backs out without formatting. It restores the default-button pairing, hides this dialog and
    ''' ADDTARGET with ADDTARGET's name cleared, and returns control to the main form with its host
    ''' list disabled.
    ''' </summary>
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton_Renamed.Click
		SetDefault(OKButton, False)
		SetDefault(CancelButton_Renamed, True)
		Me.Visible = False
        ADDTARGET.targetNameText.Text = ""
        ADDTARGET.Enabled = True
        ADDTARGET.Visible = False
        My.Forms.MySAN.Enabled = True
        My.Forms.MySAN.hostDropDown.Enabled = False
        My.Forms.MySAN.Refresh()
        My.Forms.MySAN.Show()
        My.Forms.MySAN.Activate()
	End Sub
	
    ''' <summary>
    ''' Repeats the Cancel steps, so that closing the window by its frame leaves ADDTARGET and the
    ''' main form in the same state as Cancel does.
    ''' </summary>
    Private Sub Warning_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        SetDefault(OKButton, False)
		SetDefault(CancelButton_Renamed, True)
		Me.Visible = False
        ADDTARGET.targetNameText.Text = ""
        ADDTARGET.Enabled = True
        ADDTARGET.Visible = False
        My.Forms.MySAN.Enabled = True
        My.Forms.MySAN.hostDropDown.Enabled = False
        My.Forms.MySAN.Refresh()
        My.Forms.MySAN.Show()
        My.Forms.MySAN.Activate()
        My.Forms.MySAN.Enabled = True
    End Sub
	
	''' <summary>
	''' Marks Cancel rather than OK through SetDefault on each load, which is the same pairing that
	''' the Cancel and close paths restore.
	''' </summary>
	Private Sub Warning_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		SetDefault(OKButton, False)
		SetDefault(CancelButton_Renamed, True)
	End Sub
	
	
	''' <summary>
	''' Formats the selected drive and, on success, adds it as a target. The letter is the first
	''' character of the main form's focused list item, so a focused item is required; for example,
	''' an item text "e: data" gives fdrive "e", which is used upper-cased as "E".
	''' </summary>
	Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OKButton.Click
		SetDefault(OKButton, True)
		SetDefault(CancelButton_Renamed, False)
		Dim SWbemServices As Object
		Dim fdrive As String
		Dim Y As Integer
		Dim status As String
		Dim ch As String
		Dim Drives As Object
		Dim Target As Object
		Dim name_of_target As String = ADDTARGET.targetNameText.Text
		Dim rc As Short
		fdrive = My.Forms.MySAN.targetsListView.FocusedItem.Text
		fdrive = Trim(VB.Left(fdrive, 1))
		Dim fd As String
		' Backslash escapes characters inside a WQL string literal, so the doubled backslash makes
		' the query match the volume Name "E:\" exactly; VB itself does not treat the backslash as
		' an escape.
		fd = UCase(fdrive) & ":\\"
		ch = "."
		' "." names the local computer.
		SWbemServices = CreateObject("WbemScripting.SWbemLocator").ConnectServer(ch, "root\cimv2")
		Drives = SWbemServices.ExecQuery("Select * from Win32_Volume")
		' Only this filtered result is enumerated, so the loop runs once for each volume whose
		' root name equals the chosen letter.
		Drives = SWbemServices.ExecQuery("Select * from Win32_Volume Where Name = '" & fd & "'")
		For	Each Target In Drives
			' The dialog is disabled and the waiting form is shown before the call, because Format
			' runs synchronously and returns only after the volume has finished.
			Me.Enabled = False
            My.Forms.MySAN.Show()
            My.Forms.waitingForm.TextBox1.Text = "Drive " & UCase(fdrive) & ":\" & "  is formatting. This may take a few minutes. Please wait…"
            My.Forms.waitingForm.TextBox1.Select(0, 0)
            My.Forms.waitingForm.TextBox1.Visible = True
            My.Forms.waitingForm.Text = UCase(fdrive) & ":\" & " formatting"
            My.Forms.waitingForm.Visible = True
			Y = 0
			' Win32_Volume.Format with file system NTFS and QuickFormat True returns 0 on success;
			' any other code sends the flow to the not-formatted branch below.
			Y = Target.Format("NTFS", True)
            My.Forms.waitingForm.Visible = False

        Next Target
        Dim search As String
		' The target key is the name typed in ADDTARGET, a space, and the letter; for example,
		' "backup" and "E" give "backup E".
		search = name_of_target & " " & fdrive
		If Y = 0 Then
			rc = add_target(search)
			' An rc of 0 from add_target is treated as success; any other value reopens ADDTARGET
			' with an empty name so that another name can be entered.
			If rc = 0 Then
				' Hides the formatted drive's letter from the shell now that the drive belongs to
				' a target.
				Call addremove("ADD")
                My.Forms.MySAN.targetAddButton.Enabled = False
                ADDTARGET.targetNameText.Text = ""
                ADDTARGET.Visible = False

                My.Forms.MySAN.Targets_drive_found()
                My.Forms.MySAN.Enabled = True
                My.Forms.MySAN.cal_tbl()
                My.Forms.MySAN.Show()
				status = ServiceStatus("", "Mibenix MySAN")
				' Restarting MySAN because target was added
				If UCase(status) = "RUNNING" Then
					Call ServiceStop("", "Mibenix MySAN")
					Call ServiceStart("", "Mibenix MySAN")
				End If
			Else
                ADDTARGET.targetNameText.Text = ""
                ADDTARGET.Visible = True
                ADDTARGET.Enabled = True
			End If
		Else
			MsgBox(" The selected drive was not formatted. No target was added.", MsgBoxStyle.OkOnly, "Target Not Added")
            My.Forms.MySAN.targetAddButton.Enabled = False
            ADDTARGET.targetNameText.Text = ""
            ADDTARGET.Visible = False
			' rebuild targetsListView
            My.Forms.MySAN.Targets_drive_found()
            My.Forms.MySAN.Enabled = True
            My.Forms.MySAN.cal_tbl()
            My.Forms.MySAN.Show()
		End If
		Me.Visible = False
        My.Forms.MySAN.Activate()

    End Sub
	
    ''' <summary>
    ''' Reads one value from the given hive and key. A missing key or value yields an empty string,
    ''' because CStr of Nothing is empty. ErrInfo then receives either the exception text or a
    ''' not-found message, and it stays empty only when a non-empty value was read.
    ''' </summary>
    Private Function RegValue(ByVal Hive As Microsoft.Win32.RegistryHive, ByVal Key As String, ByVal ValueName As String, Optional ByRef ErrInfo As String = "") As String
        Dim RegBase As Microsoft.Win32.RegistryKey
        Dim RetVal As String
        Select Case Hive
            Case Microsoft.Win32.RegistryHive.ClassesRoot
                RegBase = Microsoft.Win32.Registry.ClassesRoot
            Case Microsoft.Win32.RegistryHive.CurrentConfig
                RegBase = Microsoft.Win32.Registry.CurrentConfig
            Case Microsoft.Win32.RegistryHive.CurrentUser
                RegBase = Microsoft.Win32.Registry.CurrentUser
            Case Microsoft.Win32.RegistryHive.DynData
                RegBase = Microsoft.Win32.Registry.DynData
            Case Microsoft.Win32.RegistryHive.LocalMachine
                RegBase = Microsoft.Win32.Registry.LocalMachine
            Case Microsoft.Win32.RegistryHive.PerformanceData
                RegBase = Microsoft.Win32.Registry.PerformanceData
            Case Microsoft.Win32.RegistryHive.Users
                RegBase = Microsoft.Win32.Registry.Users
        End Select

        Try
            Dim rk As Microsoft.Win32.RegistryKey = RegBase.OpenSubKey(Key)
            If Not rk Is Nothing Then RetVal = CStr(rk.GetValue(ValueName)) : rk.Close()
        Catch e As Exception
            ErrInfo = e.Message
        Finally
            If ErrInfo = "" And RetVal = "" Then
                ErrInfo = "No value found for requested registry key"
            End If
        End Try
        Return RetVal
    End Function
    ''' <summary>
    ''' Writes Value under the given hive and key, opening the key for writing or creating it when
    ''' it is absent; an Integer value is stored as a DWORD. Any exception, such as denied access,
    ''' is caught and reported only as False.
    ''' </summary>
    Private Function WriteToRegistry(ByVal ParentKeyHive As Microsoft.Win32.RegistryHive, _
       ByVal SubKeyName As String, _
       ByVal ValueName As String, _
       ByVal Value As Integer) As Boolean

        Dim hWriteKey As Microsoft.Win32.RegistryKey
        Dim RegBase As Microsoft.Win32.RegistryKey

        Try
            Select Case ParentKeyHive
                Case Microsoft.Win32.RegistryHive.ClassesRoot
                    RegBase = Microsoft.Win32.Registry.ClassesRoot
                Case Microsoft.Win32.RegistryHive.CurrentConfig
                    RegBase = Microsoft.Win32.Registry.CurrentConfig
                Case Microsoft.Win32.RegistryHive.CurrentUser
                    RegBase = Microsoft.Win32.Registry.CurrentUser
                Case Microsoft.Win32.RegistryHive.DynData
                    RegBase = Microsoft.Win32.Registry.DynData
                Case Microsoft.Win32.RegistryHive.LocalMachine
                    RegBase = Microsoft.Win32.Registry.LocalMachine
                Case Microsoft.Win32.RegistryHive.PerformanceData
                    RegBase = Microsoft.Win32.Registry.PerformanceData
                Case Microsoft.Win32.RegistryHive.Users
                    RegBase = Microsoft.Win32.Registry.Users
            End Select

            hWriteKey = RegBase.OpenSubKey(SubKeyName, True)

            If hWriteKey Is Nothing Then
                'modification requested, the key doesn't exists yet, create it
                hWriteKey = RegBase.CreateSubKey(SubKeyName)
            End If

            hWriteKey.SetValue(ValueName, Value)
            hWriteKey.Close()

            Return True
        Catch e As Exception
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Hides the focused drive letter (Action "ADD") or shows it again (any other Action) by
    ''' editing the current-user NoDrives bitmask, in which letter A is bit 0 and each later letter
    ''' doubles the value; Explorer is then restarted.
    ''' </summary>
    Public Sub addremove(ByVal Action As String)
        Dim gain As New System.Diagnostics.Process
        Dim RetStatus As Boolean
        Dim dcode As String
        Dim number As Integer
        Dim processList As System.Diagnostics.Process()
        Dim searchedProcess As System.Diagnostics.Process
        Dim thisItem As Object
        Dim newitem As System.Diagnostics.Process
        Dim ErrInfo As String
        Dim rvalue As String
        rvalue = RegValue(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer\", "NoDrives", ErrInfo)
        ' A missing NoDrives value is taken as a mask with no drives hidden.
        If rvalue = "" Then
            rvalue = "0"
        End If
        'remove drive from list in My Computer

        dcode = My.Forms.MySAN.targetsListView.FocusedItem.Text
        dcode = Trim(VB.Left(dcode, 1))
        Select Case UCase(dcode)
            Case "A"
                thisItem = 1
            Case "B"
                thisItem = 2
            Case "C"
                thisItem = 4
            Case "D"
                thisItem = 8
            Case "E"
                thisItem = 16
            Case "F"
                thisItem = 32
            Case "G"
                thisItem = 64
            Case "H"
                thisItem = 128
            Case "I"
                thisItem = 256
            Case "J"
                thisItem = 512
            Case "K"
                thisItem = 1024
            Case "L"
                thisItem = 2048
            Case "M"
                thisItem = 4096
            Case "N"
                thisItem = 8192
            Case "O"
                thisItem = 16384
            Case "P"
                thisItem = 32768
            Case "Q"
                thisItem = 65536
            Case "R"
                thisItem = 131072
            Case "S"
                thisItem = 262144
            Case "T"
                thisItem = 524288
            Case "U"
                thisItem = 1048576
            Case "V"
                thisItem = 2097152
            Case "W"
                thisItem = 4194304
            Case "X"
                thisItem = 8388608
            Case "Y"
                thisItem = 16777216
            Case "Z"
                thisItem = 33554432
            ' A first character that is not a letter gives 0, which leaves the mask unchanged
            ' under both Or and And Not.
            Case Else
                thisItem = 0
        End Select
        ' Example: with NoDrives at 4 (C hidden) and letter E (16), ADD writes 4 Or 16 = 20, and
        ' the removal path on 20 writes 20 And Not 16 = 4.
        If Action = "ADD" Then
            ' A bitwise Or sets the letter's bit and leaves a bit that is already set as it is.
            thisItem = Int(rvalue) Or Int((thisItem))

        Else
            ' And Not clears the letter's bit and leaves the other letters' bits as they are.
            thisItem = Int(rvalue) And Not Int(thisItem)

        End If
        RetStatus = WriteToRegistry(Microsoft.Win32.RegistryHive.CurrentUser, "SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer\", "NoDrives", thisItem)
        ' Every running Explorer process is killed first, and a new one is started below, so that
        ' the shell starts again after the mask has changed.
        processList = System.Diagnostics.Process.GetProcessesByName("Explorer")
        For number = 0 To processList.Length - 1
            searchedProcess = processList(number)
            searchedProcess.Kill()
        Next

        ' refresh My Computer
        newitem = System.Diagnostics.Process.Start("Explorer.exe")
        processList = System.Diagnostics.Process.GetProcessesByName("Explorer")
        Dim processlist2() As Process
        ' A second sweep over all processes kills any Explorer instance other than the one just
        ' started, including any that appeared after the first sweep.
        processlist2 = System.Diagnostics.Process.GetProcesses()
        ' The shell just started is spared, so that it stays running.
        For Each thisproc As Process In processlist2
            If UCase(thisproc.ProcessName) = "EXPLORER" And thisproc.Id <> newitem.Id Then
                thisproc.Kill()
            End If
        Next
        Me.Focus()

    End Sub

    Private Sub warning_message_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles warning_message.Click

    End Sub
End Class
