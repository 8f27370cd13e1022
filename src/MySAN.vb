' Drives a form that pairs storage targets, listed by drive letter, with the hosts allowed to
' reach them, and lists the machine's statically addressed network adapters.
' Get_Adapter_Information queries the IP Helper functions, reads each adapter's connection name
' from the registry and fills AdapterListView sorted by that name. Picking a row in
' targetsListView by click, Enter or a navigation key runs one handler. That handler scans
' initiators.conf for the host tied to the row's drive letter and shows it in hostDropDown and two
' labels. Form-level fields carry state between methods, such as selectedHostName,
' GlobalAdapterCheckVariable and the itemcount counter read after each SplitTbl call. Add and
' remove actions disable this form while a companion form is shown, and nothing in this file
' enables it again.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports Microsoft.Win32

Partial Friend Class MySAN
	Inherits System.Windows.Forms.Form

	Private Sub Diskmanagement_ClientSizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Diskmanagement.ClientSizeChanged
	End Sub
	''' <summary>
	''' Only sets the shared targets_found flag; this method never clears it.
	''' </summary>
	Sub Targets_drive_found()
		targets_found = True
	End Sub

	Private Sub addHostButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles addHostButton.Click
		' Disabling this whole form makes AddHost behave like a modal dialog even though it is
		' shown with Visible rather than ShowDialog; this button and Remove stay disabled after
		' this handler returns.
		addHostButton.Enabled = False
		AddHost.Visible = True
		Me.Enabled = False
		AddHost.Text = " Add Host"
		AddHost.hostNameText.Focus()
		Remove.Enabled = False
	End Sub

	Private Sub Cancelbutton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cancelbutton_Renamed.Click
		Me.Close()
	End Sub

	Function selecthost() As String
		' Returns whatever the form-level selectedInitiator field holds at the moment of the call.
		selecthost = selectedInitiator
	End Function


	Private Sub legalLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles legalLabel.Click
		HyperJump(legalLabel.Tag)
	End Sub

	Private Sub targetAddButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles targetAddButton.Click

		ADDTARGET.Visible = True
		Me.Enabled = False
		ADDTARGET.targetNameText.Focus()
		Remove.Enabled = False
		hostDropDown.Enabled = True
		targetAddButton.Enabled = False
	End Sub

	''' <summary>
	''' Repeats the steps of the Click handler; a mouse press raises this event before Click, so the
	''' same settings are applied twice and end in the same state.
	''' </summary>
	Private Sub targetAddButton_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles targetAddButton.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
		ADDTARGET.Visible = True
		Me.Enabled = False
		ADDTARGET.targetNameText.Focus()
		Remove.Enabled = False
		hostDropDown.Enabled = True
		targetAddButton.Enabled = False
	End Sub

	Private Sub targetRemoveButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles targetRemoveButton.Click
		' Cancel is made the focused, accept and default button so that pressing Enter in the
		' warning cancels rather than removing the target.
		Me.Enabled = False
		removewarning.ActiveControl = removewarning.CancelButton_Renamed
		removewarning.AcceptButton = removewarning.CancelButton_Renamed
		VB6.SetDefault(removewarning.OKButton, False)
		VB6.SetDefault(removewarning.CancelButton_Renamed, True)
		removewarning.Text = "Remove Target"
		' Needs a focused row, or FocusedItem is Nothing and this line throws. Column 3 gives the
		' target name and the first character of the row text gives the drive letter, so a row
		' text starting "E" yields "E:\".
		removewarning.warningLabel.Text = "WARNING: Target " & targetsListView.FocusedItem.SubItems(3).Text & " on drive " & Trim(Microsoft.VisualBasic.Left(targetsListView.FocusedItem.Text, 1)) & ":\ will be removed. All data will be erased and lost permanently. Please close all the Explorer Windows before you proceed. Are you sure that you want to continue?"

		removewarning.Visible = True
		hostDropDown.Enabled = False
	End Sub

	Private Sub Diskmanagement_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Diskmanagement.Click
		Dim mycmd As String
		mycmd = "diskmgmt.msc"
		' Starts Disk Management through cmd.exe in a minimised, focused window and returns
		' without waiting for it.
		Shell("cmd.exe /c" & mycmd, AppWinStyle.MinimizedFocus)
	End Sub

	Private Sub Form_Initialize_Renamed()
		' On success execution also falls through to L0, where Err.Number is 0, so only a failed
		' InitCommonControls shows the message and ends the process.
		On Error GoTo L0
		InitCommonControls()
L0:
		If Err.Number > 0 Then
			MsgBox("Please install MySAN software correctly before invoking")
			End
		End If

	End Sub

	Private Sub MySAN_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		' Cancel is written back unchanged, so the close goes on after the form is hidden and
		' FormClosed then runs.
		Me.Hide()
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub MySAN_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		End
	End Sub
	Function RegistryReadMysan() As String

		Dim registrykey As RegistryKey
		Dim TmpReadValue As Object
		Dim actualValue As String


		' OpenSubKey returns Nothing when the key is missing, and GetValue returns Nothing when
		' the value is missing; either case makes the following lines throw instead of returning a
		' string.
		registrykey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Mibenix Data Systems, Inc.\mysan", False)
		TmpReadValue = registrykey.GetValue("ConfFilesDir")
		actualValue = TmpReadValue.ToString()
		registrykey.Close()
		RegistryReadMysan = actualValue

	End Function


	Function RegistryReadTheme() As String

		Dim registrykey As RegistryKey
		Dim TmpReadValue As Object
		Dim actualValue As String


		' Returns the current user's ThemeActive value as text; a missing key or value throws in
		' the same way as in RegistryReadMysan.
		registrykey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\ThemeManager", False)
		TmpReadValue = registrykey.GetValue("ThemeActive")
		actualValue = TmpReadValue.ToString()
		registrykey.Close()
		RegistryReadTheme = actualValue

	End Function
	Function RegistryReadAdapter(ByVal Regstring As String) As String


		Dim registrykey As RegistryKey
		Dim TmpReadValue As Object
		Dim actualValue As String


		' Regstring is a path under HKEY_LOCAL_MACHINE; Get_Adapter_Information passes an
		' adapter's connection key so that this returns its Name value.
		registrykey = Registry.LocalMachine.OpenSubKey(Regstring, False)
		TmpReadValue = registrykey.GetValue("Name")
		actualValue = TmpReadValue.ToString()
		registrykey.Close()
		RegistryReadAdapter = actualValue

	End Function

	Private Sub mibenixLinkLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mibenixLinkLabel.Click
		HyperJump(mibenixLinkLabel.Tag)
	End Sub

	Private Sub SupportLinkLabel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SupportLinkLabel.Click
		HyperJump(SupportLinkLabel.Tag)
	End Sub
	''----------------------------------------------------------------------------------------------
	Private Sub rgbGetVolume(ByRef PathName As String, ByRef DrvVolumeName As String, ByRef DrvSerialNo As String)
		Dim ilastnull As Short
		Dim sFileSystem As String
		' GetVolumeInformation writes the label into this 33-character buffer; if the call fails
		' the caller gets these spaces back as the label and an unchanged serial.
		DrvVolumeName = Space(33)
		Const MAX_FILENAME_LEN As Integer = 32
		Dim sHexDrvSerial As String
		Dim ldrvSerial As Integer
		Dim ddw As Integer
		Dim hiSerial, loSerial As Integer
		Dim slnDrvSerial As String
		Dim ret As Integer
		sFileSystem = Space(MAX_FILENAME_LEN)
		ret = GetVolumeInformation(PathName, DrvVolumeName, Len(DrvVolumeName), ldrvSerial, ddw, 0, sFileSystem, Len(sFileSystem))
		If ret = 0 Then
			Exit Sub
		End If

		' The API ends the label with a null character, so everything from the first Chr(0) onward
		' is cut off.
		ilastnull = InStr(DrvVolumeName, Chr(0))
		If ilastnull Then
			DrvVolumeName = Microsoft.VisualBasic.Left(DrvVolumeName, ilastnull - 1)
		End If
		If Len(Trim(DrvVolumeName)) = 0 Then
			DrvVolumeName = "(no label)"
		End If

		' The 32-bit serial is split into two 16-bit halves shown as "hhhh-llll"; for &H1A2B3C4D,
		' HiWord gives &H1A2B and LoWord gives &H3C4D, which produce "1A2B-3C4D".
		hiSerial = HiWord(ldrvSerial)
		loSerial = LoWord(ldrvSerial)
		' Right("0000" & ..., 4) pads short hex strings, so a half of &HAB becomes "00AB".
		sHexDrvSerial = Microsoft.VisualBasic.Right("0000" & Hex(hiSerial), 4)
		slnDrvSerial = Microsoft.VisualBasic.Right("0000" & Hex(loSerial), 4)
		DrvSerialNo = sHexDrvSerial & "-" & slnDrvSerial

	End Sub

	Private Function HiWord(ByRef dw As Integer) As Short
		' Masking keeps the high half, and integer division by 65536 shifts it down while keeping
		' the sign. A serial with the top bit set therefore gives a negative value that still fits
		' in a Short, and Hex shows it as four digits.
		HiWord = (dw And &HFFFF0000) \ 65536
	End Function

	Private Function LoWord(ByRef dw As Integer) As Short
		' When bit 15 is set, sign-extending keeps the value within Short range, e.g. &H8001
		' becomes -32767, which Hex shows as "8001"; a plain mask would give 32769 and overflow
		' the Short result.
		If dw And &H8000 Then
			LoWord = dw Or &HFFFF0000
		Else
			LoWord = dw And &HFFFF
		End If
	End Function


	Public Sub Get_Adapter_Information()

		Dim ipAddress As String
		Dim this_adapnext As IntPtr
		Dim advapiRegistry As String
		Dim adaptername As String
		Dim used_for_pppfacts As Boolean = False
		Dim pppcount As Integer = 0
		Dim temp_next_adap_int As Integer
		Dim count As Integer
		count = 0
		Dim errors As Integer
		Dim dhcpEnabled As Boolean
		Dim newbuffer() As Byte
		Dim nextPointer As IntPtr
		Dim gatewayAddress As MySAN.IPAddrString
		Dim gatewayPointer As IntPtr
		Dim index As Integer
		Dim sort_limit As Integer
		Dim last_swap As Integer
		Dim buffer_size As Integer
		Dim networkInfo As MySAN.IPAdapterInfo
		Dim winHost As MySAN.FixedInfoDetails
		Dim newbufferWIN() As Byte
		Dim nextAddr2 As MySAN.IPAddrString
		Dim nextPointer1 As IntPtr
		Dim nextAddrs As MySAN.IPAddrString
		Dim pIPInfo As MySAN.IPInterfaceInfo
		Dim pIPInfobuffer() As Byte
		GetInterfaceInfo(Nothing, buffer_size)
		If Not errors = 0 And Not errors = IPConfigConst.ERROR_BUFFER_OVERFLOW Then
			MsgBox("Error invoking GetInterfaceInfo()  : " & errors)
			Exit Sub
		End If
		' ReDim takes an upper bound, so the buffer holds buffer_size + 1 bytes.
		ReDim pIPInfobuffer(buffer_size)
		pIPInfo = New MySAN.IPInterfaceInfo()
		errors = GetInterfaceInfo(pIPInfobuffer, buffer_size)
		If Not CBool(errors) Then
		Else
			MsgBox("Error Value from GetInterfaceInfo(): " & errors)
			Exit Sub
		End If
		Dim num_Adapters As Integer = 0
		Dim temp_next_adap As Integer = 0
		' The first four bytes of the interface table hold the adapter count, which sizes the
		' arrays below; a count of 0 stops the method before anything is listed.
		MySAN.LibWrap.CopyMemoryInt(num_Adapters, pIPInfobuffer(temp_next_adap), 4)
		temp_next_adap = temp_next_adap + 4
		If num_Adapters = 0 Then
			MsgBox("No Adpaters found")
			Exit Sub
		End If
		' Arrays declared with num_Adapters as upper bound have num_Adapters + 1 slots, indexed
		' from 0 by count.
		Dim netadaptername_final(num_Adapters) As String
		Dim netadaptername_temp As String
		Dim registryname_buf(num_Adapters) As String
		Dim ipaddress_buf(num_Adapters) As String
		Dim ipaddress_final(num_Adapters) As String

		' A query with a Nothing buffer only reports the needed size.
		' ERROR_BUFFER_OVERFLOW is the expected reply and is not treated as a failure.
		errors = GetNetworkParams(Nothing, buffer_size)
		If Not errors = 0 And Not errors = IPConfigConst.ERROR_BUFFER_OVERFLOW Then
			MsgBox("Error invoking GetNetworkParams() : " & errors)
			Exit Sub
		End If
		ReDim newbufferWIN(buffer_size)
		errors = GetNetworkParams(newbufferWIN, buffer_size)
		If errors Then
			MsgBox("Error invoking GetNetworkParams() " & errors)
			Exit Sub
		End If
		winHost = New MySAN.FixedInfoDetails()
		nextAddr2 = New MySAN.IPAddrString()
		nextPointer1 = New IntPtr()
		nextPointer1 = winHost.DnsServerList.NextPointer
		Do While (nextPointer1.ToInt32 <> 0)
			MySAN.LibWrap.CopyMemoryIPAddrString(nextAddr2, nextPointer1, Marshal.SizeOf(nextAddr2))
			nextPointer1 = nextAddr2.NextPointer
		Loop
		' The size is reset so that GetAdaptersInfo reports its own required length rather than
		' working from the previous query's value.
		buffer_size = 0
		errors = GetAdaptersInfo(Nothing, buffer_size)
		If Not errors = 0 And Not errors = IPConfigConst.ERROR_BUFFER_OVERFLOW Then
			MsgBox("GetAdaptersInfo failed with error : " & errors)
			Exit Sub
		Else
		End If
		ReDim newbuffer(buffer_size)
		networkInfo = New MySAN.IPAdapterInfo()
		errors = GetAdaptersInfo(newbuffer, buffer_size)
		If errors Then
			MsgBox("GetAdaptersInfo failed with error  : " & errors)
			Exit Sub
		End If
		' Copies the first adapter record from the head of the buffer; each later record is
		' reached through its NextPointer field.
		MySAN.LibWrap.CopyMemoryIPAdapterInfo(networkInfo, newbuffer, Marshal.SizeOf(networkInfo))
		nextPointer = New IntPtr()
		Do
			Select Case networkInfo.Type
				Case IPAdapterTypes.MIB_IF_TYPE_ETHERNET
					used_for_pppfacts = True

				Case IPAdapterTypes.MIB_IF_TYPE_TOKENRING

				Case IPAdapterTypes.MIB_IF_TYPE_FDDI

				Case IPAdapterTypes.MIB_IF_TYPE_PPP

				Case IPAdapterTypes.MIB_IF_TYPE_LOOPBACK

				Case IPAdapterTypes.MIB_IF_TYPE_SLIP

				Case IPAdapterTypes.MIB_IF_TYPE_OTHER ' not implemented
			End Select

			' AdapterName is the adapter's GUID string; under the network class key its
			' "connection" subkey carries the connection name read next.
			advapiRegistry = "SYSTEM\CurrentControlSet\Control\Network\{4D36E972-E325-11CE-BFC1-08002BE10318}\" & networkInfo.AdapterName & "\connection"

			adaptername = RegistryReadAdapter(advapiRegistry)
			If CBool(networkInfo.DhcpEnabled) Then dhcpEnabled = True Else dhcpEnabled = False
			ipAddress = networkInfo.IPAddressList.IPAddressString
			' An unassigned address is shown as "Network Unplugged" rather than as 0.0.0.0.
			If ipAddress = "0.0.0.0" Then
				ipAddress = "Network Unplugged"
			End If
			this_adapnext = New IntPtr()
			this_adapnext = networkInfo.IPAddressList.NextPointer
			nextAddrs = New MySAN.IPAddrString()
			' Walks the adapter's chain of extra addresses; only the first address, read above, is
			' recorded.
			Do While (this_adapnext.ToInt32 <> 0)
				MySAN.LibWrap.CopyMemoryIPAddrString(nextAddrs, this_adapnext, Marshal.SizeOf(nextAddrs))
				this_adapnext = nextAddrs.NextPointer
			Loop
			gatewayPointer = New IntPtr()
			gatewayPointer = networkInfo.GatewayList.NextPointer
			gatewayAddress = New MySAN.IPAddrString()
			Do While (gatewayPointer.ToInt32 <> 0)
				MySAN.LibWrap.CopyMemoryIPAddrString(gatewayAddress, gatewayPointer, Marshal.SizeOf(gatewayAddress))
				gatewayPointer = gatewayAddress.NextPointer
			Loop
			' The next record overwrites networkInfo before this adapter is recorded, which is
			' safe because its name and address are already held in locals; a null NextPointer
			' ends the outer loop.
			nextPointer = networkInfo.NextPointer
			If (nextPointer.ToInt32 <> 0) Then
				MySAN.LibWrap.CopyMemoryIPAdapterInfoP(networkInfo, nextPointer, Marshal.SizeOf(networkInfo))
			End If
			' Only adapters without DHCP are recorded, so count can end lower than the number of
			' adapters walked.
			If dhcpEnabled = False Then
				registryname_buf(count) = adaptername
				ipaddress_buf(count) = ipAddress
				count = count + 1
			End If
		Loop While (nextPointer.ToInt32 <> 0)
		For i = 0 To count - 1
			netadaptername_final(i) = registryname_buf(i)
		Next i
		' Bubble sort by connection name in which sort_limit falls to the last swap position,
		' since every slot beyond it is already in order. For "B","A","C" the first pass swaps at
		' 0, sort_limit becomes 0 and the loop stops.
		index = 0
		sort_limit = count - 1
		Do While sort_limit > index
			last_swap = index
			For i = index To sort_limit - 1
				If netadaptername_final(i) > netadaptername_final(i + 1) Then
					netadaptername_temp = netadaptername_final(i + 1)
					netadaptername_final(i + 1) = netadaptername_final(i)
					netadaptername_final(i) = netadaptername_temp
					last_swap = i
				End If
			Next i
			sort_limit = last_swap
		Loop
		' Pairs each sorted name with its address by searching the unsorted names. When two
		' adapters share a name, the later match overwrites the earlier one, so both rows show the
		' same address.
		For i = 0 To count - 1
			For temp_next_adap_int = 0 To count - 1
				If netadaptername_final(i) = registryname_buf(temp_next_adap_int) Then
					ipaddress_final(i) = ipaddress_buf(temp_next_adap_int)
				End If
			Next
		Next i
		For i = 0 To count - 1
			' GlobalAdapterCheckVariable is held True only while each programmatic change to
			' AdapterListView runs, and is set False straight after it.
			GlobalAdapterCheckVariable = True
			' Rows are inserted at index i ahead of any existing rows, and the list is not cleared
			' first, so each call adds another full set.
			AdapterListView.Items.Insert(i, "")
			GlobalAdapterCheckVariable = False
			If ipaddress_final(i) = "DHCP enabled" Then

			Else

				' A freshly inserted item carries only its text as subitem 0, so column 1 (name)
				' and column 2 (address) are normally added by Insert rather than overwritten.
				If AdapterListView.Items(i).SubItems.Count > 1 Then
					GlobalAdapterCheckVariable = True
					AdapterListView.Items(i).SubItems(1).Text = netadaptername_final(i)
					GlobalAdapterCheckVariable = False
				Else
					GlobalAdapterCheckVariable = True
					AdapterListView.Items(i).SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, netadaptername_final(i)))
					GlobalAdapterCheckVariable = False

				End If

				If AdapterListView.Items(i).SubItems.Count > 2 Then
					GlobalAdapterCheckVariable = True
					AdapterListView.Items(i).SubItems(2).Text = ipaddress_final(i)
					GlobalAdapterCheckVariable = False
				Else
					GlobalAdapterCheckVariable = True
					AdapterListView.Items(i).SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, ipaddress_final(i)))
					GlobalAdapterCheckVariable = False

				End If

			End If

		Next i
		buffer_size = 0
		GetInterfaceInfo(Nothing, buffer_size)
		errors = GetInterfaceInfo(pIPInfobuffer, buffer_size)
	End Sub
	'UPGRADE_WARNING: Event targetsListView.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub targetsListView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles targetsListView.Click
		Const compare_method As CompareMethod = CompareMethod.Text
		' Items is read late-bound from the sender; the key handlers pass targetsListView, so they
		' reach the same list.
		Dim rowCount As Integer = eventSender.Items.count
		If rowCount = 0 Then
			Exit Sub
		End If
		' With no row focused, as after a press below the rows, there is no drive to show.
		If targetsListView.FocusedItem Is Nothing Then Exit Sub

		hostDropDown.Text = "None"
		Dim targetDriveNameString As String
		Dim targetNameLength As Long
		Dim TargetHostMatch As Boolean = False
		Dim initiators_array() As String
		Dim iqn_hostname, getnimbusdrive, host_name_temp As String
		Dim authentication_array() As String
		Dim firstset() As String
		Dim count_CHAP As Integer
		Dim connection As String
		Dim last_item As Integer

		hostDropDown.Enabled = False

		' Column 3 holds the target name; an empty name means the drive has no target, so only
		' adding is offered and the dropdown is greyed.
		targetDriveNameString = targetsListView.FocusedItem.SubItems(3).Text
		targetNameLength = Len(targetDriveNameString)
		If targetNameLength = 0 Then
			targetAddButton.Enabled = True
			targetRemoveButton.Enabled = False
			hostDropDown.Enabled = False
			hostDropDown.Text = "None"
			hostDropDown.DisplayMember = "None"
			hostDropDown.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
		Else
			targetAddButton.Enabled = False
			targetRemoveButton.Enabled = True
			hostDropDown.Enabled = False

			If hostListView.Items.Count = 0 Then
				hostDropDown.Enabled = False
				hostDropDown.Text = "None"
			Else
				' The drive letter is the uppercased first character of the row text; it is
				' compared below, ignoring case, with the last character of configuration entries.
				getnimbusdrive = UCase(Trim(Microsoft.VisualBasic.Left(targetsListView.FocusedItem.Text, 1)))

				' File number 1 is opened from the directory held in mysanRegistryValue and closed
				' after every line has been read.
				FileSystem.FileOpen(1, mysanRegistryValue & "\initiators.conf", OpenMode.Input)
				Do Until EOF(1)
					' The entry index restarts for each line, but TargetHostMatch does not. After
					' the first match the inner loop is skipped for the remaining lines, so the
					' first matching line decides the host.
					i = 0
					connection = LineInput(1)
					firstset = SplitTbl(connection, "=")
					' A blank line, or one without "=", names no host.
					If itemcount < 2 Then Continue Do
					' The indexes below use itemcount as the piece count of the SplitTbl call just
					' before them. No other SplitTbl call may come between that call and the index
					' that depends on it.
					'--------------------------------------------------------------------------------------------
					'Adding the ability of reading IQN as well as IP address.
					'--------------------------------------------------------------------------------------------
					host_name_temp = firstset(itemcount - 2)
					' The host name is the text after the last ":" of the second-to-last "="
					' piece; a line "a:host=E" gives the pieces "a:host" and "E", then "a" and
					' "host", so iqn_hostname is "host".
					initiators_array = SplitTbl(host_name_temp, ":")
					iqn_hostname = initiators_array(itemcount - 1)
					' When nameOK rejects the name, its first character is dropped and the rest
					' trimmed; a one-character name becomes empty.
					If Not nameOK(iqn_hostname) Then
						Dim P As Integer
						P = Len(iqn_hostname)
						iqn_hostname = Trim(Microsoft.VisualBasic.Right(iqn_hostname, P - 1))
					End If
					itemcount = 0
					' The whole line is split again on ",", and each entry is tested against the
					' drive letter until one matches.
					authentication_array = SplitTbl(connection, ",")

					last_item = itemcount - 1
					Do While i <= last_item And TargetHostMatch = False
						count_CHAP = 0
						' Entries that equal_check accepts are split on "=" and their last piece
						' is compared; other entries are compared directly by their own last
						' character.
						Dim equal_sign_result As Boolean = equal_check(authentication_array(i))
						If equal_sign_result = True Then
							firstset = SplitTbl(authentication_array(i), "=")
							itemcount2 = itemcount - 1
							' With a single "=" in the entry, the character after the last "=" is
							' the drive letter compared against the selected row.
							If itemcount2 = 1 Then
								Select Case StrComp(getnimbusdrive, Trim(Microsoft.VisualBasic.Right(firstset(1), 1)), compare_method)
									Case 0
										If nameOK(iqn_hostname) = False Then
											Dim P As Integer
											P = Len(iqn_hostname)
											hostDropDown.Text = Trim(Microsoft.VisualBasic.Right(iqn_hostname, P - 1))
											TargetHostMatch = True
										Else
											hostDropDown.Text = ""
											hostDropDown.ValueMember = iqn_hostname
											hostDropDown.Text = iqn_hostname
											TargetHostMatch = True
										End If
										TargetHostMatch = True
									Case Else
								End Select
							ElseIf itemcount2 > 1 Then
								' With several "=" in the entry, the last piece is compared only
								' when blockdiv_check accepts it; otherwise the dropdown falls
								' back to "None".
								Dim block_div_result As Boolean = blockdiv_check(firstset(itemcount2))
								If block_div_result = True Then
									Select Case StrComp(getnimbusdrive, Trim(Microsoft.VisualBasic.Right(firstset(itemcount2), 1)), compare_method)
										Case 0
											Dim Session_value() As String
											Session_value = SplitTbl(firstset(itemcount2 - 1), ":")
											itemcount3 = itemcount - 1
											If nameOK(iqn_hostname) = False Then
												Dim P As Integer
												P = Len(iqn_hostname)
												hostDropDown.Text = Trim(Microsoft.VisualBasic.Right(iqn_hostname, P - 1))
												' The second assignment replaces the first, so the
												' dropdown ends showing iqn_hostname.
												hostDropDown.Text = iqn_hostname
											Else
												hostDropDown.Text = Session_value(itemcount3)

												hostDropDown.Text = iqn_hostname
											End If
											TargetHostMatch = True
										Case Else
											' A mismatch sets "None" without stopping the loop, so
											' a later entry on the same line can still match and
											' replace it.
											hostDropDown.Text = "None"
									End Select
								Else
									hostDropDown.Text = "None"
								End If

							Else
							End If
						Else

							Select Case StrComp(getnimbusdrive, Trim(Microsoft.VisualBasic.Right(authentication_array(i), 1)), compare_method)
								Case 0
									hostDropDown.Text = iqn_hostname
									TargetHostMatch = True
									count_CHAP = count_CHAP + 1
									' Here count_CHAP is 1, having been reset at the top of the
									' loop, so the entry just before the matching one is split on
									' "=" to inspect its pieces.
									firstset = SplitTbl(authentication_array(i - count_CHAP), "=")
									itemcount3 = itemcount - 1
									If itemcount3 = 1 Then
										If nameOK(iqn_hostname) = False Then
											Dim P As Integer
											P = Len(iqn_hostname)
											hostDropDown.Text = Trim(Microsoft.VisualBasic.Right(iqn_hostname, P - 1))
											hostDropDown.Text = iqn_hostname
										Else
											hostDropDown.Text = firstset(0)
											' The last assignment wins, so in each branch of this
											' match the dropdown ends showing iqn_hostname.
											hostDropDown.Text = iqn_hostname
										End If
										TargetHostMatch = True
									ElseIf itemcount3 > 1 Then
										Dim Session_values() As String
										Session_values = SplitTbl(firstset(itemcount3 - 1), ":")
										If nameOK(iqn_hostname) = False Then
											Dim P As Integer
											P = Len(iqn_hostname)
											hostDropDown.Text = Trim(Microsoft.VisualBasic.Right(Session_values(itemcount - 1), P - 1))

											hostDropDown.Text = Trim(Microsoft.VisualBasic.Right(iqn_hostname, P - 1))
											hostDropDown.Text = iqn_hostname
										Else
											hostDropDown.Text = Session_values(itemcount - 1)
											hostDropDown.Text = iqn_hostname
										End If
										TargetHostMatch = True
									End If
								Case Else
									hostDropDown.Text = "None"
									count_CHAP = count_CHAP + 1
							End Select
						End If
						i = i + 1
					Loop
				Loop
				FileSystem.FileClose(1)
				targetRemoveButton.Enabled = True
				targetAddButton.Enabled = False
				hostDropDown.Enabled = True
				hostDropDown.BackColor = System.Drawing.Color.White
				' With no matching entry in the file, an empty dropdown is shown as "None" before
				' being saved in selectedHostName.
				If Len(hostDropDown.Text) = 0 Then
					hostDropDown.Text = "None"

				End If
				selectedHostName = hostDropDown.Text
			End If
		End If
		'----------------------------------------------------------------------------------------------
		TargetChangeColor()
		' Both labels mirror the dropdown text, including "None" when no host matched.
		currentlyassignedhost.Text = hostDropDown.Text
		selectedmysanhost.Text = hostDropDown.Text
	End Sub

	Private Function TargetChangeColor() As String
		' Every row must have subitems 1 to 3, or these indexes throw; all rows are reset to black
		' and unselected before the focused row is marked.
		For ITEM_count = 0 To targetsListView.Items.Count - 1
			targetsListView.Items(ITEM_count).ForeColor = System.Drawing.Color.Black
			targetsListView.Items(ITEM_count).Selected = False
			targetsListView.Items(ITEM_count).SubItems(1).ForeColor = System.Drawing.Color.Black
			targetsListView.Items(ITEM_count).SubItems(2).ForeColor = System.Drawing.Color.Black
			targetsListView.Items(ITEM_count).SubItems(3).ForeColor = System.Drawing.Color.Black
		Next ITEM_count

		' Only the focused row ends selected, with its three data columns in blue; the return
		' value is always an empty string.
		Dim target_Index As Integer = targetsListView.FocusedItem.Index
		targetsListView.Items(target_Index).Selected = True
		targetsListView.Items(target_Index).SubItems(1).ForeColor = System.Drawing.Color.Blue
		targetsListView.Items(target_Index).SubItems(2).ForeColor = System.Drawing.Color.Blue
		targetsListView.Items(target_Index).SubItems(3).ForeColor = System.Drawing.Color.Blue

		TargetChangeColor = ""
	End Function

	'UPGRADE_WARNING: Event targetsListView.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub targetsListView_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles targetsListView.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter applies the focused row the same way a click does.
		If KeyAscii = 13 Then
			targetsListView_Click(targetsListView, New System.EventArgs())
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		' A NUL key character is marked handled so the list ignores it.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	'UPGRADE_WARNING: Event targetsListView.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
	Private Sub targetsListView_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles targetsListView.KeyUp
		Dim KeyCode As Integer = e.KeyValue
		Select Case KeyCode
			' These keys move the focus to another row, so the click logic reruns to show the host
			' of the newly focused drive.
			Case Keys.Up, Keys.Down, Keys.End, Keys.Home, Keys.PageDown, Keys.PageUp
				targetsListView_Click(targetsListView, New System.EventArgs())
		End Select
	End Sub
End Class
