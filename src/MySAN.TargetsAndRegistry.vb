' Drives the Targets tab of the MySAN form and supplies registry and configuration helpers. Clicks
' on the targets list set the add and remove buttons. For an exported target, a click also scans
' initiators.conf for the host bound to the target's drive letter and shows it in the host
' drop-down, which removeTarget and changeevent then act on. checking_target and get_ip_address
' read targets.conf and mysan.conf from the folder in mysanRegistryValue, which get_ip_address
' assigns. RegRead opens a key through RegKeyGetPart and RegOpen, queries it twice and closes it.
' Most parsing calls SplitTbl and then reads the shared itemcount, so each read of itemcount
' belongs to the split just before it.
Option Strict Off
Option Explicit On

Imports System
Imports System.Runtime.InteropServices.Marshal
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32

Partial Friend Class MySAN
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Runs on every press in the targets list, before MouseUp. The fourth column decides the
    ''' button states. For a filled row with hosts present, initiators.conf is scanned for the host
    ''' bound to the row's drive letter, and the result is copied to the drop-down,
    ''' currentlyassignedhost and selectedmysanhost.
    ''' </summary>
    Private Sub targetsListView_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles targetsListView.MouseDown
        Dim access_check As Boolean
        Dim driveCompare As Integer
        Dim rowCount As Integer

        ' Items.count is late-bound through sender under Option Strict Off; an empty list leaves
        ' every control untouched.
        rowCount = sender.Items.count
        If rowCount = 0 Then
        Else
            ' Reset first so that a scan finding no match shows "None" rather than the previous
            ' row's host.
            hostDropDown.Text = "None"
            Dim assignedTarget As String
            Dim equalcheck As Boolean
            Dim initiatoroffset As Integer
            Dim Target_InitsParts() As String
            Dim Session_values() As String
            Dim lineParts() As String
            Dim iqn_hostname As String
            Dim initiators_array() As String
            Dim host_name_temp As String
            Dim wholeline As String
            Dim lastinitiator As Integer
            Dim entryParts() As String
            Dim nameLength As Integer

            Dim targetfound As Boolean
            targetfound = False
            hostDropDown.Enabled = False
            Dim targetDriveNameString As String
            ' An empty fourth column marks a target that can be added but not removed, and a
            ' filled one the reverse.
            ' Mono raises MouseDown before it focuses the clicked row; Windows has focused it already.
            If targetsListView.GetItemAt(e.X, e.Y) IsNot Nothing Then targetsListView.FocusedItem = targetsListView.GetItemAt(e.X, e.Y)
            ' A press below the rows before any row was focused leaves the buttons as they are.
            If targetsListView.FocusedItem Is Nothing Then Exit Sub
            targetDriveNameString = targetsListView.FocusedItem.SubItems(3).Text
            Dim targetNameLength As Integer
            targetNameLength = Len(targetDriveNameString)
            If targetNameLength = 0 Then
                targetAddButton.Enabled = True
                targetRemoveButton.Enabled = False
                hostDropDown.Enabled = False
                hostDropDown.Text = "None"
                ' FromOle converts the OLE colour value to mark the box as inactive; the lookup
                ' path below turns it white again.
                hostDropDown.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            Else
                targetAddButton.Enabled = False
                targetRemoveButton.Enabled = True
                hostDropDown.Enabled = False
                ' With no hosts there is nothing to bind, so the file is not read and the
                ' drop-down stays disabled showing "None".
                If hostListView.Items.Count = 0 Then
                    hostDropDown.Enabled = False
                    hostDropDown.Text = "None"
                Else
                    ' The target's drive letter is the first character of the row text,
                    ' upper-cased; the comparisons below use CompareMethod.Text, so case would not
                    ' matter anyway.
                    assignedTarget = UCase(Trim(VB.Left(targetsListView.FocusedItem.Text, 1)))
                    ' File number 1 is also used by checking_target; FileOpen fails if that number
                    ' is still open.
                    FileOpen(1, mysanRegistryValue & "\initiators.conf", OpenMode.Input)
                    Do While Not EOF(1)
                        ' i is not declared here; it is the shared index into this line's comma
                        ' parts and restarts at 0 for each line.
                        i = 0
                        wholeline = LineInput(1)
                        lineParts = SplitTbl(wholeline, "=")
                        ' With three parts, as in "a=b=c", itemcount is 3 and index 1 takes "b",
                        ' the part before the last '='.
                        ' A blank line, or one without '=', names no host.
                        If itemcount < 2 Then Continue Do
                        ' itemcount here is the count from the '=' split above.
                        host_name_temp = lineParts(itemcount - 2)
                        initiators_array = SplitTbl(host_name_temp, ":")

                        ' The host name is the last ':' part of that text; itemcount now
                        ' reflects the ':' split.
                        iqn_hostname = initiators_array(itemcount - 1)
                        ' When nameOK rejects the name, its first character is dropped and the
                        ' rest trimmed, so a 6-character name keeps its last 5.
                        If Not nameOK(iqn_hostname) Then
                            nameLength = Len(iqn_hostname)
                            iqn_hostname = Trim(VB.Right(iqn_hostname, nameLength - 1))
                        End If

                        itemcount = 0
                        Target_InitsParts = SplitTbl(wholeline, ",")

                        ' Index of the last comma part; itemcount was zeroed just before, so this
                        ' count belongs to the ',' split.
                        lastinitiator = itemcount - 1
                        ' targetfound is never cleared, so after the first match the remaining
                        ' lines are still read but none of their entries is compared; the first
                        ' matching entry in file order decides.
                        Do While i <= lastinitiator And targetfound = False
                            initiatoroffset = 0
                            ' Entries that pass equal_check are split on '=' and judged by how
                            ' many parts they have; the rest are compared directly by their last
                            ' character.
                            equalcheck = equal_check(Target_InitsParts(i))
                            If equalcheck = True Then
                                entryParts = SplitTbl(Target_InitsParts(i), "=")
                                ' itemcount2 is the index of the last '=' part, so 1 means the
                                ' entry holds exactly one '='.
                                itemcount2 = itemcount - 1
                                If itemcount2 = 1 Then
                                    ' Compares the drive letter with the last character of the
                                    ' text after '='; a value ending in "e" matches a row whose
                                    ' text starts with "E".
                                    driveCompare = StrComp(assignedTarget, Trim(VB.Right(entryParts(1), 1)), CompareMethod.Text)
                                    If driveCompare = 0 Then
                                        If Not nameOK(iqn_hostname) Then
                                            nameLength = Len(iqn_hostname)
                                            hostDropDown.Text = Trim(VB.Right(iqn_hostname, nameLength - 1))
                                            targetfound = True
                                        Else
                                            hostDropDown.Text = ""
                                            hostDropDown.ValueMember = iqn_hostname
                                            hostDropDown.Text = iqn_hostname
                                            targetfound = True
                                        End If
                                        targetfound = True
                                    End If
                                ElseIf itemcount2 > 1 Then
                                    ' With two or more '=' signs, only a last part that
                                    ' blockdiv_check accepts is compared; otherwise the entry
                                    ' writes "None", which a later match may overwrite.
                                    access_check = blockdiv_check(entryParts(itemcount2))
                                    If access_check = True Then
                                        driveCompare = StrComp(assignedTarget, Trim(VB.Right(entryParts(itemcount2), 1)), CompareMethod.Text)
                                        If driveCompare = 0 Then
                                            Session_values = SplitTbl(entryParts(itemcount2 - 1), ":")
                                            ' itemcount3 now holds the index of the last ':' part
                                            ' of the text before the entry's final '='.
                                            itemcount3 = itemcount - 1
                                            ' In both branches the final assignment leaves
                                            ' iqn_hostname in the box.
                                            If Not nameOK(iqn_hostname) Then
                                                nameLength = Len(iqn_hostname)
                                                hostDropDown.Text = Trim(VB.Right(iqn_hostname, nameLength - 1))
                                                hostDropDown.Text = iqn_hostname
                                            Else
                                                hostDropDown.Text = Session_values(itemcount3)
                                                hostDropDown.Text = iqn_hostname
                                            End If
                                            targetfound = True
                                        Else
                                            hostDropDown.Text = "None"
                                        End If
                                    Else
                                        hostDropDown.Text = "None"
                                    End If
                                End If
                            Else
                                ' Entries without '=' are matched by their own last character; on
                                ' a match, the entry before them is taken as the one holding the
                                ' host details.
                                driveCompare = StrComp(assignedTarget, Trim(VB.Right(Target_InitsParts(i), 1)), CompareMethod.Text)
                                If driveCompare = 0 Then

                                    hostDropDown.Text = iqn_hostname
                                    targetfound = True
                                    ' initiatoroffset is reset to 0 at the top of each pass, so
                                    ' this always makes it 1 and the next line reads entry i - 1.
                                    initiatoroffset = initiatoroffset + 1
                                    entryParts = SplitTbl(Target_InitsParts(i - initiatoroffset), "=")
                                    itemcount3 = itemcount - 1
                                    If itemcount3 = 1 Then
                                        If Not nameOK(iqn_hostname) Then
                                            nameLength = Len(iqn_hostname)
                                            hostDropDown.Text = Trim(VB.Right(iqn_hostname, nameLength - 1))
                                            hostDropDown.Text = iqn_hostname
                                        Else
                                            hostDropDown.Text = entryParts(0)
                                            hostDropDown.Text = iqn_hostname
                                        End If
                                        targetfound = True
                                    ElseIf itemcount3 > 1 Then
                                        Session_values = SplitTbl(entryParts(itemcount3 - 1), ":")
                                        If Not nameOK(iqn_hostname) Then
                                            nameLength = Len(iqn_hostname)
                                            ' itemcount is now the count from the ':' split of the
                                            ' preceding entry's second-to-last '=' part; every
                                            ' branch ends by showing iqn_hostname.
                                            hostDropDown.Text = Trim(VB.Right(Session_values(itemcount - 1), nameLength - 1))
                                            hostDropDown.Text = Trim(VB.Right(iqn_hostname, nameLength - 1))
                                            hostDropDown.Text = iqn_hostname
                                        Else
                                            hostDropDown.Text = Session_values(itemcount - 1)
                                            hostDropDown.Text = iqn_hostname
                                        End If
                                        targetfound = True
                                    End If
                                Else
                                    hostDropDown.Text = "None"
                                    initiatoroffset = initiatoroffset + 1
                                End If

                            End If
                            i = i + 1
                        Loop
                    Loop
                    ' Closed only after the whole file has been read, whether or not a match was
                    ' found.
                    FileClose(1)

                    ' Any row with a filled fourth column and at least one host ends with the
                    ' drop-down enabled and white, even when no host matched.
                    targetRemoveButton.Enabled = True
                    targetAddButton.Enabled = False
                    hostDropDown.Enabled = True
                    hostDropDown.BackColor = System.Drawing.Color.White
                    If Len(hostDropDown.Text) = 0 Then
                        hostDropDown.Text = "None"
                    End If
                    ' selectedHostName keeps the shown host for the form's other handlers;
                    ' changeevent later overwrites it.
                    selectedHostName = hostDropDown.Text
                End If
            End If
            ' Both labels mirror the drop-down on every path through a non-empty list, including
            ' the "None" cases.
            currentlyassignedhost.Text = hostDropDown.Text
            selectedmysanhost.Text = hostDropDown.Text
        End If
    End Sub
    ''' <summary>
    ''' When the pointer leaves while the list still has focus, the click handler runs again with
    ''' empty event arguments.
    ''' </summary>
    Private Sub targetsListView_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles targetsListView.MouseLeave
        If sender.focused Then
            Call targetsListView_Click(targetsListView, New System.EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Repeats MouseDown's button rules from the fourth column without reading initiators.conf,
    ''' then calls TargetChangeColor. Integer division maps MouseButtons.Left (&amp;H100000) to 1,
    ''' Right (&amp;H200000) to 2 and Keys.Shift (&amp;H10000) to 1, and X and Y are converted from
    ''' pixels to twips.
    ''' </summary>
    Private Sub targetsListView_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles targetsListView.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = VB6.PixelsToTwipsX(eventArgs.X)
        Dim Y As Single = VB6.PixelsToTwipsY(eventArgs.Y)
        Dim length As Integer
        length = eventSender.Items.count
        If length = 0 Then


        Else
            Dim targetcheck As String
            Dim targetlength As Integer
            If targetsListView.FocusedItem Is Nothing Then Exit Sub
            targetcheck = targetsListView.FocusedItem.SubItems(3).Text
            targetlength = Len(targetcheck)
            If targetlength = 0 Then
                targetAddButton.Enabled = True
                targetRemoveButton.Enabled = False
                hostDropDown.Enabled = False
                hostDropDown.Text = "None"
            ElseIf hostListView.Items.Count = 0 Then
                targetRemoveButton.Enabled = True
                targetAddButton.Enabled = False
                hostDropDown.Enabled = False
            Else
                targetRemoveButton.Enabled = True
                targetAddButton.Enabled = False
                hostDropDown.Enabled = True
            End If
            TargetChangeColor()
        End If
    End Sub
	''' <summary>
	''' Removes the focused row's target. If the drop-down names a host, rm_access gets "host
	''' letter" with the drive letter lower-cased and must return 0; with "None" or an empty box
	''' that step is skipped. Any other result leaves the target in place, with the remove button
	''' and drop-down disabled.
	''' </summary>
	Public Sub  removeTarget()
		Dim access_check As Short
		Dim realTarget As String
		Dim targetReply As Object
		Dim mysanReply As String
		' A focused row is required; with none, FocusedItem is Nothing and this line throws.
		realTarget = LCase(Trim(VB.Left(targetsListView.FocusedItem.Text, 1)))
		targetRemoveButton.Enabled = False
		hostDropDown.Enabled = False
		If hostDropDown.Text = "" Then
			access_check = 0
		End If
		If hostDropDown.Text <> "None" And hostDropDown.Text <> "" Then
			access_check = rm_access(hostDropDown.Text & " " & realTarget)
		Else
			access_check = 0
		End If
		
		If access_check = 0 Then
			hostDropDown.Enabled = False
			hostDropDown.Text = "None"
			' rm_target receives the fourth column, the same text that marks the row as removable.
			targetReply = rm_target(targetsListView.FocusedItem.SubItems(3).Text)
			Warning.addremove("Remove")
			' The service is restarted only when its status reads RUNNING in any case; a stopped
			' service stays stopped.
			mysanReply = ServiceStatus("", "Mibenix MySAN")
			If UCase(mysanReply) = "RUNNING" Then
				ServiceStop("", "Mibenix MySAN")
				ServiceStart("", "Mibenix MySAN")
			End If
			' Re-running the tab click handler redraws the lists after the change.
			mysanTabStrip_ClickEvent(mysanTabStrip, New System.EventArgs())
		End If
	End Sub
    ''' <summary>
    ''' targets_found ends as the verdict on the last non-empty line of targets.conf. It is true
    ''' only if that line passes equal_check and the first eight characters of its second '=' part,
    ''' trimmed, equal BLOCKDEV in any case. Left runs before Trim, so "x= BLOCKDEV" gives "BLOCKDE"
    ''' and fails, while "x=blockdev /path" passes. An empty file leaves it False.
    ''' </summary>
    Public Sub checking_target()
        Dim targetcheck As Object
        Dim targetfile() As String
        Dim linecheck As String

        ' File number 1, shared with the MouseDown scan.
        FileOpen(1, mysanRegistryValue & "\targets.conf", OpenMode.Input)
        ' Cleared once before the scan; the last line that holds text decides.
        targets_found = False
        Do While Not EOF(1)
            linecheck = LineInput(1)
            If Len(linecheck) > 0 Then
                If equal_check(linecheck) Then
                    targetfile = SplitTbl(linecheck, "=")
                    targetcheck = StrComp(Trim(VB.Left(targetfile(1), 8)), "BLOCKDEV", CompareMethod.Text)
                    If targetcheck = 0 Then
                        targets_found = True
                    Else
                        targets_found = False
                    End If
                Else
                    targets_found = False
                End If
            End If
        Loop
        FileClose(1)
    End Sub
	''' <summary>
	''' Splits a key path into one of four parts: 1 the root handle, 2 the subkey path, 3 the value
	''' name, 4 a remote machine name. For "HKLM\Software\X\Val", part 4 is empty, part 1 is
	''' HKEY_LOCAL_MACHINE, part 2 is "Software\X\" and part 3 is "Val". For
	''' "\\srv\HKLM\Software\Val", part 4 is "srv" and part 2 is "Software\".
	''' </summary>
	Private Function RegKeyGetPart(ByVal RegKey As String, ByVal Part As Integer) As Object
		Dim hKey As String
		Dim KeyName As String
		
		
		Select Case Part
			Case 1
				hKey = RegKeyGetPart(RegKey, 4)
				If hKey = "" Then
					' Without a machine prefix, the root is the text before the first backslash; a
					' key with no backslash gives Mid a negative length, which raises an error.
					KeyName = UCase(Mid(RegKey, 1, InStr(RegKey, "\") - 1))
				Else
					' Len(hKey) + 4 skips the two leading backslashes, the machine name and its
					' backslash: for "\\srv\HKLM\..." that is position 7, the H.
					KeyName = UCase(Mid(RegKey, Len(hKey) + 4, InStr(Len(hKey) + 4, RegKey, "\") - (Len(hKey) + 4)))
				End If
				Select Case KeyName
					Case "HKCU", "HKEY_CURRENT_USER"
						RegKeyGetPart = HKEY_CURRENT_USER
					Case "HKLM", "HKEY_LOCAL_MACHINE"
						RegKeyGetPart = HKEY_LOCAL_MACHINE
					Case Else
						' Only the two short and two long root names are accepted; any other root
						' raises vbObjectError + 1.
						Err.Raise(vbObjectError + 1, , "Invalid root in registry key '" & RegKey & "'")
						RegKeyGetPart = ""
				End Select
			Case 2
				hKey = RegKeyGetPart(RegKey, 4)
				If hKey = "" Then
					RegKeyGetPart = Mid(RegKey, InStr(RegKey, "\") + 1, InStrRev(RegKey, "\") - Len(Mid(RegKey, 1, InStr(RegKey, "\"))))
				Else
					KeyName = Mid(RegKey, Len(hKey) + 4, InStr(Len(hKey) + 4, RegKey, "\") - (Len(hKey) + 4))
					RegKeyGetPart = Mid(RegKey, Len(hKey) + Len(KeyName) + 5, InStrRev(RegKey, "\") - (Len(hKey) + Len(KeyName) + 4))
				End If
			Case 3
				RegKeyGetPart = Mid(RegKey, InStrRev(RegKey, "\") + 1)
			Case 4
				If VB.Left(RegKey, 2) = "\\" Then
					RegKeyGetPart = Mid(RegKey, 3, InStr(3, RegKey, "\") - 3)
				Else
					RegKeyGetPart = ""
				End If
			Case Else
				' Any part number other than 1 to 4 raises error 5.
				Err.Raise(5)
		End Select
	End Function
	
	''' <summary>
	''' Returns an open handle for the key's subkey path, local or on the machine named after "\\",
	''' which the caller closes with RegClose. Each Win32 call returns 0 on success, so any non-zero
	''' Result raises: +2 for a local open, +3 for a remote connect, +4 for a remote open.
	''' </summary>
	Private Function RegOpen(ByVal RegKey As String, Optional ByVal samDesired As Integer = - 1) As Integer
		Dim hKey As String
		Dim hKeyOpen As Integer
		Dim hKeyRemote As Integer
		Dim hKeyResult As Integer
		Dim SubKey As String
		Dim Result As Integer
		
		hKey = RegKeyGetPart(RegKey, 4)
		
		hKeyOpen = RegKeyGetPart(RegKey, 1)
		SubKey = RegKeyGetPart(RegKey, 2)
		
		If hKey = "" Then
			
			Result = RegOpenKeyEx(hKeyOpen, SubKey, 0, samDesired, hKeyResult)
			
			If Result Then
				Err.Raise(vbObjectError + 2, , "Unable to open registry key '" & RegKey & "'")
				Exit Function
			End If
		Else
			
			Result = RegConnectRegistry(hKey, hKeyOpen, hKeyRemote)
			
			If Result Then
				Err.Raise(vbObjectError + 3, , "Unable to connect to remote computer '\\" & hKey & "'")
				Exit Function
			Else
				
				Result = RegOpenKeyEx(hKeyRemote, SubKey, 0, samDesired, hKeyResult)
				
				If Result Then
					Err.Raise(vbObjectError + 4, , "Unable to open remote registry key '" & RegKey & "'")
					Exit Function
				End If
			End If
		End If
		RegOpen = hKeyResult
	End Function
	
	''' <summary>
	''' The status from RegCloseKey is discarded.
	''' </summary>
	Private Sub RegClose(ByRef hKey As Integer)
		Dim rStatus As Integer
		rStatus = RegCloseKey(hKey)
	End Sub
	
	''' <summary>
	''' Reads a value in two queries: the first, with no buffer, returns the type and the size in
	''' cbData, and the second fills a buffer of that size. Strings and 32-bit numbers are returned,
	''' other types raise vbObjectError + 7, and once the key is open it is closed before every
	''' raise or return.
	''' </summary>
	Public Function RegRead(ByVal RegKey As String) As Object
        Dim cbData As Integer
        Dim hKeyValue As Integer
        Dim LongData As Integer
        Dim lType As Integer
        Dim regbitcheck As String
        Dim regstring As String
        Dim Result As Integer
        Dim SubKeyValue As String


        regbitcheck = RegistryReadMysan()


        ' KEY_QUERY_VALUE is all RegQueryValueEx needs.
        hKeyValue = RegOpen(RegKey, KEY_QUERY_VALUE)


        SubKeyValue = RegKeyGetPart(RegKey, 3)


        Result = RegQueryValueEx(hKeyValue, SubKeyValue, 0, lType, 0, cbData)

        If Result Then
            RegClose(hKeyValue)
            Err.Raise(vbObjectError + 6, , "Unable to read registry value '" & RegKey & "'")
        Else


            If lType = REG_SZ Or lType = REG_EXPAND_SZ Then


                ' The buffer is cbData null characters, so the second query writes into a string
                ' of the reported size.
                regstring = New String(Chr(0), cbData)


                Result = RegQueryValueEx(hKeyValue, SubKeyValue, 0, 0, regstring, cbData)
            ElseIf lType = REG_BINARY Or lType = REG_DWORD Then


                Result = RegQueryValueEx(hKeyValue, SubKeyValue, 0, 0, LongData, cbData)
            Else

                RegClose(hKeyValue)
                Err.Raise(vbObjectError + 7, , "Unsupported data type in registry value '" & RegKey & "'")
                Exit Function
            End If

            If Result Then
                RegClose(hKeyValue)
                Err.Raise(vbObjectError + 6, , "Unable to read registry value '" & RegKey & "'")
            Else

                RegClose(hKeyValue)


                If lType = REG_SZ Or lType = REG_EXPAND_SZ Then

                    ' A zero size yields an empty string rather than calling Left with -1, which
                    ' would raise.
                    If cbData = 0 Then
                        RegRead = ""
                    Else

                        ' The reported size counts the terminating null, so a size of 4 keeps the
                        ' first 3 characters.
                        RegRead = VB.Left(regstring, cbData - 1)
                    End If
                ElseIf lType = REG_BINARY Or lType = REG_DWORD Then
                    RegRead = LongData
                End If
            End If
        End If
    End Function
	
	''' <summary>
	''' Hands the URL to the shell with a null verb, so its default action runs; the return value is
	''' ignored.
	''' </summary>
	Public Sub  hyperjump(ByVal url As String)
		Call ShellExecute(0, vbNullString, url, vbNullString, vbNullString, 1)
	End Sub

    ''' <summary>
    ''' Sets mysanRegistryValue from RegistryReadMysan, loads every line of mysan.conf into
    ''' mysanstring, and ticks the first adapter row whose third column equals the value after a
    ''' ServerIP key. The method returns at that first match and skips later lines; any error jumps
    ''' to the handler at the end, which passes its number to errcall.
    ''' </summary>
    Public Sub  get_ip_address()
        Dim serverIPdetailloop As Integer
        Dim serverIPcurrent As Object
        Dim serverIPloop As Short
        Dim split_serverIP As String
        Dim serverpart() As String
        Dim serverIPfound As Short
        Dim serverIPitems As Short

        serverIPfound = 0
        On Error GoTo set_adapter_list_ip_error
        mysanRegistryValue = RegistryReadMysan()
        FileOpen(2, mysanRegistryValue & "\mysan.conf", OpenMode.Input)
        Do While Not EOF(2)
            ' mysanstring must have a slot for each line; running past its end raises an error
            ' that lands in the handler.
            mysanstring(serverIPfound) = LineInput(2)
            serverIPfound = serverIPfound + 1
        Loop
        FileClose(2)

        For serverIPitems = 0 To serverIPfound - 1
            split_serverIP = mysanstring(serverIPitems)
            serverpart = SplitTbl(split_serverIP, "=")
            For serverIPloop = 0 To itemcount - 1
                serverIPcurrent = StrComp(serverpart(serverIPloop), "ServerIP", CompareMethod.Text)
                If serverIPcurrent = 0 Then
                    ' Steps the loop variable to the part after "ServerIP", so "ServerIP=value"
                    ' compares "value"; an empty value, as in "ServerIP=", is skipped.
                    serverIPloop = serverIPloop + 1
                    If Len(serverpart(serverIPloop)) = 0 Then
                    Else
                        For serverIPdetailloop = 0 To AdapterListView.Items.Count - 1
                            serverIPcurrent = StrComp(AdapterListView.Items.Item(serverIPdetailloop).SubItems.Item(2).Text, serverpart(serverIPloop), CompareMethod.Text)
                            If serverIPcurrent = 0 Then
                                ' GlobalAdapterCheckVariable is True only while Checked is being
                                ' set here.
                                GlobalAdapterCheckVariable = True
                                AdapterListView.Items.Item(serverIPdetailloop).Checked = True
                                GlobalAdapterCheckVariable = False
                                Exit Sub
                            End If
                        Next
                    End If
                End If
            Next
            mysanstring(serverIPitems) = split_serverIP
        Next
set_adapter_list_ip_error:
        ' The label is also reached by normal fall-through, where Err.Number is 0, so only real
        ' errors reach errcall.
        If Err.Number > 0 Then
            Call errcall(Err.Number)
        End If
    End Sub
    ''' <summary>
    ''' Handles a new host choice in the drop-down and returns the drop-down text, which is also
    ''' stored in selectedHostName. SelectedItem must not be Nothing, since ToString is called on it
    ''' directly.
    ''' </summary>
    Public Function  changeevent() As String
        If hostDropDown.SelectedItem.ToString() = "None" Then
            hostDropDown.Enabled = False
        End If
        Dim access_check As Boolean
        ' The warning path runs only when count is 0 and the Targets tab is selected.
        If count = 0 Then
            If mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then
                targetRemoveButton.Enabled = False
                selectedHostName = currentlyassignedhost.Text
                ' Picking "None" shows no warning; the drop-down was already disabled above.
                If hostDropDown.SelectedItem.ToString() <> "None" Then
                    Dim targetname As String
                    Dim realTarget As Object
                    targetname = hostDropDown.SelectedItem.ToString()
                    realTarget = targetname & " " & LCase(Trim(VB.Left(targetsListView.FocusedItem.Text, 1)))
                    selectedHostName = hostDropDown.Text
                    hostDropDown.Enabled = True
                    If selectedHostName = "None" Then
                    Else
                        ' Cancel is both the active control and the accept button, so pressing
                        ' Enter in the dialog cancels. Show is modeless, so this method returns
                        ' before the user answers.
                        accesscontrolwarning.ActiveControl = accesscontrolwarning.CancelButton_Renamed
                        accesscontrolwarning.AcceptButton = accesscontrolwarning.CancelButton_Renamed
                        accesscontrolwarning.Show()
                    End If
                    access_check = True
                    ' The message names the target by the row's fourth column.
                    accesscontrolwarning.Label1.Text = "WARNING: The access control for iSCSI target " & targetsListView.FocusedItem.SubItems(3).Text & " will now be changed. Any current sessions will be disconnected, and the previously selected host will lose access to this iSCSI target. Are you sure that you want to continue?"
                    accesscontrolwarning.OKButton.Focus()
                End If
            End If
        End If
        ' Whatever the branch, the result is the drop-down text and the remove button ends
        ' enabled.
        selectedHostName = hostDropDown.Text
        hostListView.Refresh()
        targetRemoveButton.Enabled = True
        changeevent = selectedHostName
    End Function
End Class
