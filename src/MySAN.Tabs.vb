Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class MySAN
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Error 76 shows a message and then End stops the whole application at once, without raising
	''' form closing events. Error 53 is handled by the caption of the selected tab, so renaming a
	''' tab changes which branch runs.
	''' </summary>
	Public Sub errcall(ByRef num As Short)
        'Handle Errors
        If num = 76 Then 'Path not found
            'Program aborts if no MySAN software has been installed
            MsgBox(" Please install MySAN software correctly before invoking")
            End
        End If
        If num = 53 Then
            If mysanTabStrip.SelectedItem._ObjectDefault = "Hosts" Then
                List2.Enabled = False
            ElseIf mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then
                targetsListView.Enabled = True
            Else
                MsgBox(" Please install MySAN software correctly before invoking")
            End If
        End If
	End Sub
	
	''' <summary>
	''' Both refresh buttons rebuild the current tab by re-running the tab handler.
	''' </summary>
	Private Sub refresh1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles refresh1.Click
		mysanTabStrip_ClickEvent(mysanTabStrip, New System.EventArgs())
	End Sub
	
	
	
	Private Sub refresh_general_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles refresh_general.Click
		mysanTabStrip_ClickEvent(mysanTabStrip, New System.EventArgs())
	End Sub
	
	
	
	Private Sub Remove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Remove.Click
		' Cancel is both the active and the accept button, so pressing Enter in the dialog cancels
		' the removal.
		removewarning.ActiveControl = removewarning.CancelButton_Renamed
		removewarning.AcceptButton = removewarning.CancelButton_Renamed
		VB6.SetDefault(removewarning.OKButton, False)
		VB6.SetDefault(removewarning.CancelButton_Renamed, True)
		removewarning.Text = "Remove Host"
		' Needs a focused row in hostListView; FocusedItem is Nothing otherwise.
		removewarning.warningLabel.Text = "WARNING: Host " & hostListView.FocusedItem.Text & " will be removed. Any current sessions will be disconnected, and the host will lose access to all iSCSI targets. Are you sure that you want to continue?"
		' The dialog is shown modelessly, so the main form is disabled by hand. Nothing in this
		' routine enables it again.
		Me.Enabled = False
		removewarning.Visible = True
	End Sub
	
	
	
	Private Sub SettingButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SettingButton.Click
        Dim Path As Object
        Dim ConnectionName As String
        Dim Index As Short
        Dim Count As Short
        Dim VerbName As Object
        Dim Verb As Shell32.FolderItemVerb
        If Err.Number = 0 Then
            'shell to control panel
            ControlPanel = ShellApp.NameSpace(Shell32.ShellSpecialFolderConstants.ssfCONTROLS)

            LANEnable = True
            VerbName = "P&roperties"
            DisableVerb = "Disa&ble"
            ConnectionName = AdapterListView.Items(selectedAdapterIndex).SubItems(1).Text
            Index = AdapterListView.FocusedItem.Index
            Count = 1

            'loop through the control panel folder and get the network connections folder
            For Each FolderItem In ControlPanel.Items()
                ' Shell items are matched by display name, so "Network Connections", the adapter
                ' name and the verb text must match the system's display language exactly.
                If FolderItem.Name = "Network Connections" Then
                    NetworkFolder = FolderItem.GetFolder
                    Exit For
                End If
            Next


            'Now that we have the network connections, get the network settings folder

            For Each FolderItem In NetworkFolder.Items()
                If FolderItem.Name = ConnectionName Then
                    LANConnection = FolderItem
                    If LANConnection Is Nothing Then
                        Exit Sub
                    End If
                    'found the folder, so look for the properties verb

                    For Each Verb In LANConnection.Verbs()
                        ' Verb names include the menu accelerator "&", so "P&roperties" must keep
                        ' it to match.
                        If Verb.Name = VerbName Then
                            Path = Verb
                            Path.DoIt()
                            'found the properties verb so invoke the verb.
                        End If
                    Next
                    Exit For
                End If
            Next
        End If
	End Sub
	
	''' <summary>
	''' Reads host names from initiators.conf into hostListView, List2 and hostDropDown. It only
	''' appends, so callers must clear those lists first. A missing file gives error 53 and a
	''' missing folder gives error 76, both passed to errcall.
	''' </summary>
	Sub initar()
		On Error GoTo reports_error
		Dim arra() As String
		Dim pos As Integer
		Dim line As String
		Dim items() As String
		Dim lineCount As Integer
		Dim objReader As System.IO.StreamReader
		Dim ItemCount As Object
		Dim DropCount As Object
		
		objReader = System.IO.File.OpenText((mysanRegistryValue & "\initiators.conf"))
		lineCount = 0
		While objReader.Peek <> -1
			line = objReader.ReadLine
			lineCount = lineCount + 1
		End While
		objReader.Close()
		
        ' The first pass only counted lines. ReDim arra(lineCount) gives lineCount + 1 slots; the
        ' last slot stays unused because the loops below stop at lineCount - 1.
        ReDim arra(lineCount)
		pos = 0
		objReader = System.IO.File.OpenText((mysanRegistryValue & "\initiators.conf"))
		While objReader.Peek <> -1
			line = objReader.ReadLine
			' The host name is the text before the first "=", ":" or ",". For example,
			' "host1=abc,def" gives "host1", and an empty line gives an empty name.
			items = line.Split("="c, ":"c, ","c) 'Splits the string data into a data array
            'Split the line and add every variable from initiators.conf in the arra.
			arra(pos) = items(0)
			pos = pos + 1
		End While

		objReader.Close()

        ' "None" is added first, so host n sits at dropdown index n + 1.
        hostDropDown.Items.Add("None")
		hostDropDown.Text = "None"

		'Adding the initiator IQN values to the List box. 
        For ItemCount = 0 To lineCount - 1
            hostListView.Items.Insert(ItemCount, arra(ItemCount)) 'HOST LIST VIEW CONTROL

            List2.Items.Add((arra(ItemCount)))
        Next ItemCount
        pos = 0
        For DropCount = 0 To hostListView.Items.Count - 1
            hostDropDown.Items.Add(hostListView.Items(DropCount).Text) 'HOSTDROP CONTROL

        Next DropCount
' Also reached when no error occurred; Err.Number is then 0 and nothing is done.
reports_error:
        'Handle Errors
        If Err.Number > 0 Then
            Call errcall(Err.Number)
        End If
	End Sub
	
	''' <summary>
	''' Returns the CommonFilesDir value under HKLM; the Targets tab uses only its first character
	''' as a drive letter. The key and value must exist, since regKey and objregValue are used
	''' without a Nothing check.
	''' </summary>
	Public Function RegistryReadBootDrive() As String
		
		Dim tempRegistryVar As String
		
		'Create new instance of Win32.Registry class to access the
		'registry.  Note: you can only read from registry.  In order
		'to write, you most use the .CreateSubKey() method before
		'you try to use the .OpenSubKey() method
		Dim regKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion", False)
		
		'Gets the value of the key
		Dim objregValue As Object = regKey.GetValue("CommonFilesDir")
		
		'Registry entries are stored as objects but
		'CommonFilesDir is a string, so its safe to convert it to a string here
		tempRegistryVar = objregValue.ToString
		
		'remember to close the key when done
		regKey.Close()
		
		RegistryReadBootDrive = tempRegistryVar
		
	End Function
	
    '#############################################################################################################################
    'ListView Changes
	Private Sub mysanTabStrip_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mysanTabStrip.ClickEvent
		' All four lists are cleared before any branch runs, because initar only appends. Both
		' refresh buttons also come through here.
		List2.Items.Clear()
		hostListView.Items.Clear()
		targetsListView.Items.Clear()
		hostDropDown.Items.Clear()
		
		' An error in any branch ends the handler at reports_error. Only error 53 on the Hosts tab
		' changes the form there.
		On Error GoTo reports_error
		
		Dim TotalBytes As Long
		Dim TotalFreeBytes As Long
		Dim FreeBytes As Long
		Dim DriveInfo As String
		Dim StringItems As String
		Dim DriveType As Integer
		Dim Result As Long
		Dim tempStr As String
		Dim CurrentDrive As String
		Dim boot_drive As String
		Dim RegistryDrivestr As String
        Dim serialNumber As String
        Dim driveSize As Object
        Dim rtnValue As Integer
        Dim volumeLabel As String
        Dim mysan_drive As String
        Dim table() As String
        Dim driveTarget As String
        Dim substr() As String
        Dim drive_letter As String
        Dim mysan_drive_code As Short
        Dim regbootdrive_code As Integer
        Dim sysdrive_code As Short
        Dim driveCount As Short
        Dim fileSystemName As String
        Dim res As Object
        Dim isAdapterChecked As Boolean
        Dim adapterIndex As Integer
        '**********************************************************
        '*********************general tab Start********************
        '**********************************************************
        If mysanTabStrip.SelectedItem._ObjectDefault = "General" Then

            Dim isDiskArray As Boolean
            Dim isConfigured As Boolean

            AdapterListView.Items.Clear()
            offradio.Visible = True
            onRadio.Visible = True
            onRadio.Enabled = True
            refresh1.Visible = True
            SettingButton.Visible = True
            SettingButton.Show()
            connectionSettingFrame.Item(0).Visible = True
            connectionSettingFrame.Item(0).Show()
            mysanStatusframe.Item(1).Visible = True
            mysanStatusframe.Item(1).Show()
            addHostButton.Visible = False
            Remove.Visible = False
            targetAddButton.Visible = False
            targetRemoveButton.Visible = False
            refresh_general.Visible = False
            SettingButton.Enabled = False
            Diskmanagement.Visible = False
            Remove.Visible = False
            configuredHostsFrame.Item(2).Visible = False
            configuredHostsFrame.Item(2).Hide()
            assignedTargetsFrame.Item(3).Visible = False
            assignedTargetsFrame.Item(3).Hide()
            availableTargetsFrame.Item(4).Visible = False
            availableTargetsFrame.Item(4).Hide()
            accessControlFrame.Item(5).Visible = False
            accessControlFrame.Item(5).Hide()
            aboutframe.Item(6).Visible = False
            aboutframe.Item(6).Hide()

            '**********************************************************
            '******Send data into the procedures to retrieve data******
            '**********************************************************
            Call Get_Adapter_Information()
            Call get_ip_address()

            '*******************************************
            '*****Enable ON/OFF if there is at least****
            '*****one checked adapter*******************
            '*******************************************
            If AdapterListView.Items.Count > 0 Then
                ' Stops at the first checked adapter, so isAdapterChecked stays False only when no
                ' adapter is checked.
                For adapterIndex = 0 To AdapterListView.Items.Count - 1
                    If AdapterListView.Items(adapterIndex).Checked Then
                        isAdapterChecked = True
                        Exit For
                    End If
                    isAdapterChecked = False
                Next adapterIndex
            Else
                isAdapterChecked = False
            End If

            '********************************************************
            '********Read configuration files "initiators.conf"******
            '********Read configuration files "targets.conf"*********
            '********************************************************
            isConfigured = System.IO.File.Exists((mysanRegistryValue & "\initiators.conf"))

            isDiskArray = System.IO.File.Exists((mysanRegistryValue & "\targets.conf"))

            Dim isData As Boolean
            isData = False
            Dim strLine2 As String
            If isDiskArray = True Then
                ' File number 1 is also used by the Targets branch. It is closed after reading,
                ' since opening a number that is already open raises an error.
                FileOpen(1, mysanRegistryValue & "\targets.conf", OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1)
                Do While (Not FileSystem.EOF(1))
                    'Here is where the actual processing of each line
                    'should be done in a do while loop
                    strLine2 = LineInput(1) 'Store Line
                    If blockdiv_check(strLine2) = True Then
                        isData = True
                    End If
                Loop
                FileClose(1)
            End If

            ' On can be chosen only when both config files exist, at least one adapter is checked
            ' and targets.conf has a line for which blockdiv_check returns True. Otherwise Off is
            ' forced and the service is not queried.
            If isConfigured = True And isDiskArray = True And isAdapterChecked = True And isData = True Then
                onRadio.Enabled = True
            Else
                onRadio.Enabled = False
                onRadio.Checked = False
                offradio.Checked = True

                Exit Sub
            End If

            '********************************************************
            '*******Check whether the MySAN service is running*******
            '********************************************************

            Dim temp1 As String
            temp1 = ServiceStatus("", "Mibenix MySAN")
            ' The comparison ignores case. Any status other than RUNNING, including an empty
            ' result, shows Off.
            If UCase((temp1)) = "RUNNING" Then
                onRadio.Checked = True
                offradio.Checked = False
            Else
                onRadio.Checked = False
                offradio.Checked = True
            End If

            '********************************************************
            '***************hosts tab section starts*****************
            '********************************************************
        ElseIf mysanTabStrip.SelectedItem._ObjectDefault = "Hosts" Then
            assignedTargetsListView.Items.Clear()
            List2.Enabled = True
            List2.Show()
            configuredHostsFrame.Item(2).Visible = True
            configuredHostsFrame.Item(2).Show()
            assignedTargetsFrame.Item(3).Visible = True
            assignedTargetsFrame.Item(3).Show()
            mysanStatusframe.Item(1).Visible = False
            mysanStatusframe.Item(1).Hide()
            connectionSettingFrame.Item(0).Visible = False
            connectionSettingFrame.Item(0).Hide()
            availableTargetsFrame.Item(4).Visible = False
            availableTargetsFrame.Item(4).Hide()
            accessControlFrame.Item(5).Visible = False
            accessControlFrame.Item(5).Hide()
            aboutframe.Item(6).Visible = False
            aboutframe.Item(6).Hide()
            addHostButton.Visible = True
            addHostButton.Show()
            Remove.Visible = True
            Remove.Show()
            offradio.Visible = False
            onRadio.Visible = False
            Remove.Enabled = False
            SettingButton.Visible = False
            Diskmanagement.Visible = False
            refresh1.Visible = False
            targetAddButton.Visible = False
            targetRemoveButton.Visible = False
            refresh_general.Visible = False
            Call initar()

            If hostListView.Items.Count = 0 Then
                hostListView.Enabled = False
            Else
                hostListView.Enabled = True
            End If

            '********************************************************
            '***************Targets tab section starts***************
            '********************************************************
        ElseIf mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then
            hostDropDown.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            targetAddButton.Visible = True
            targetAddButton.Visible = True
            targetRemoveButton.Visible = True
            Diskmanagement.Visible = True
            refresh_general.Visible = True
            addHostButton.Visible = False
            Remove.Visible = False
            offradio.Visible = False
            onRadio.Visible = False
            refresh1.Visible = False
            SettingButton.Visible = False

            If hostDropDown.SelectionLength > 0 Then
                hostDropDown.Text = hostDropDown.SelectedText
            Else
                hostDropDown.Text = "None"
            End If

            targetAddButton.Enabled = False
            targetRemoveButton.Enabled = False
            RegistryDrivestr = Me.RegistryReadBootDrive

            ' Example: a CommonFilesDir of "D:\Program Files\Common Files" gives "D".
            boot_drive = Trim(Microsoft.VisualBasic.Left(RegistryDrivestr, 1))
            mysan_drive = Trim(Microsoft.VisualBasic.Left(mysanRegistryValue, 1))

            connectionSettingFrame.Item(0).Visible = False
            mysanStatusframe.Item(1).Visible = False
            configuredHostsFrame.Item(2).Visible = False
            assignedTargetsFrame.Item(3).Visible = False
            availableTargetsFrame.Item(4).Visible = True
            accessControlFrame.Item(5).Visible = True
            aboutframe.Item(6).Visible = False
            hostDropDown.Enabled = False

            Dim breakcnt As Short
            Dim targetsReadable As Boolean
            breakcnt = 0
            targetsReadable = True
            On Error GoTo reports_error
            res = 0
            itemcount2 = 0
            driveCount = 0
            StringItems = GetDriveString() 'from the api call
            breakcnt = 0
            tempStr = vbNullChar
            ' GetLogicalDriveStrings gives entries such as "C:\", each ended by a null, plus one
            ' more null at the end. StripNulls cuts the first entry off StringItems, so after
            ' "C:\" and "D:\" only the final null is left and the loop stops.
            Do Until StringItems = vbNullChar
                DriveInfo = StripNulls(StringItems)
                DriveType = GetDriveTypeEx(DriveInfo)
                ' Win32 drive types 0 to 2 (unknown, no root, removable) are left out. CD-ROM
                ' drives are judged by the value GetMediaType returned, and its 0 on failure also
                ' leaves them out.
                If DriveType > DRIVE_REMOVABLE Then
                    driveCount = driveCount + 1
                    CurrentDrive = DriveInfo
                    drive_letter = Trim(Microsoft.VisualBasic.Left(CurrentDrive, 1))
                    regbootdrive_code = StrComp(UCase(drive_letter), UCase(boot_drive), CompareMethod.Text)
                    mysan_drive_code = StrComp(UCase(drive_letter), UCase(mysan_drive), CompareMethod.Text)
                    sysdrive_code = StrComp(UCase(drive_letter), "C", CompareMethod.Text)

                    ' Leaves out drive C, the drive holding Common Files and the drive holding the
                    ' MySAN install path. Example: with Common Files on D and the install on F,
                    ' drives C, D and F are skipped and E is listed.
                    If regbootdrive_code <> 0 And mysan_drive_code <> 0 And sysdrive_code <> 0 Then

                        Err.Clear()
                        ' From here on, every error in this routine lands at targets_read_error,
                        ' including errors for later drives. reports_error is no longer the
                        ' handler.
                        On Error GoTo targets_read_error
                        ' targetsReadable goes False on the first failed read, so targets.conf is
                        ' not reopened for the remaining drives and their target column stays empty.
                        If targetsReadable = True Then
                            FileOpen(1, mysanRegistryValue & "\targets.conf", OpenMode.Input, OpenAccess.Default, OpenShare.Default, -1) 'From path variable to track the boot drive name from the file

                            Dim Item1 As String

                            While (Not FileSystem.EOF(1))
                                Item1 = FileSystem.LineInput(1) 'Store Line
                                'Here is where the actual processing of each line
                                'should be done in a do while loop
                                ' A line such as "backup=BLOCKDEV@E" splits into "backup=BLOCKDEV"
                                ' and "E". The letter E is compared with the drive, and on a match
                                ' the text before "=" (backup) becomes the target. A later matching
                                ' line overwrites an earlier one. A line with nothing after "@",
                                ' including an empty line, makes substr(1) raise an error and
                                ' jumps to targets_read_error, which closes the file.
                                substr = SplitTbl(Item1, "@") 'Take the line perform split API on the string
                                itemcount2 = itemcount - 1 'Get count of items take 1 from the number of items
                                regbootdrive_code = StrComp(drive_letter, Trim(Microsoft.VisualBasic.Left(substr(1), 1)), Microsoft.VisualBasic.CompareMethod.Text)

                                If regbootdrive_code = 0 Then 'if found
                                    table = SplitTbl(substr(0), "=")
                                    driveTarget = table(0) 'Storing the value of the file
                                End If
                            End While 'Fetch another line if the first line is not matched
                            FileClose(1)
                        End If
targets_read_error:
                        If Err.Number > 0 Then
                            targetsReadable = False
                            FileClose(1)
                        End If

                        driveSize = 0
                        Result = GetDiskFreeSpaceEx(CurrentDrive, FreeBytes, TotalBytes, TotalFreeBytes)
                        volumeLabel = Space(33)
                        fileSystemName = Space(32)
                        rtnValue = GetVolumeInformation(CurrentDrive, volumeLabel, Len(volumeLabel), 0, 0, 0, fileSystemName, Len(fileSystemName))

                        ' Only a return of exactly 1 gives a size. A return of 0 shows
                        ' "Unformatted", and any other value leaves driveSize at 0, shown as "0 GB".
                        If rtnValue = 1 Then
                            driveSize = Math.Round(TotalBytes / 1073741824.0, 2)
                        ElseIf rtnValue = 0 Then
                            driveSize = "Unformatted"
                        End If

                        volumeLabel = " "
                        serialNumber = " "

                        Call rgbGetVolume(CurrentDrive, volumeLabel, serialNumber)

                        Dim DispLabel As Object
                        DispLabel = volumeLabel

                        ' rtnValue is the GetVolumeInformation result. The label is replaced only
                        ' when that call failed; otherwise the text rgbGetVolume put into
                        ' volumeLabel is shown.
                        If rtnValue = 0 Then
                            volumeLabel = "(no label)"
                        End If

                        targetsListView.Enabled = True
                        targetsListView.Items.Insert((breakcnt), CurrentDrive)
                        ' A new ListViewItem already holds its text as subitem 0, so Count is 1
                        ' before this Add and 2 after it. The label therefore always goes into
                        ' SubItems(1), and size and host are inserted at 2 and 3. The columns end
                        ' up as drive, label, size, host.
                        targetsListView.Items(breakcnt).SubItems.Add("")
                        'Set the disk drive label value
                        If targetsListView.Items(breakcnt).SubItems.Count > 0 Then
                            targetsListView.Items(breakcnt).SubItems(1).Text = volumeLabel
                        Else
                            targetsListView.Items(breakcnt).SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, DispLabel))
                        End If

                        'Set the disk drive total capacity value
                        If driveSize.ToString = "Unformatted" Then
                            If targetsListView.Items(breakcnt).SubItems.Count > 2 Then
                                targetsListView.Items(breakcnt).SubItems(2).Text = "Unformatted"
                            Else
                                targetsListView.Items(breakcnt).SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, "Unformatted"))
                            End If
                        Else
                            If targetsListView.Items(breakcnt).SubItems.Count > 2 Then
                                targetsListView.Items(breakcnt).SubItems(2).Text = driveSize & " GB"
                            Else
                                targetsListView.Items(breakcnt).SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, driveSize & " GB"))
                            End If
                        End If


                        'Set the disk drive target value
                        If targetsListView.Items(breakcnt).SubItems.Count > 3 Then
                            targetsListView.Items(breakcnt).SubItems(3).Text = driveTarget
                        Else
                            targetsListView.Items(breakcnt).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, driveTarget))
                        End If

                        ' breakcnt counts only the drives that were listed, so rows stay
                        ' contiguous however many drives were skipped.
                        breakcnt = breakcnt + 1


                        ' Cleared so a drive with no matching line in targets.conf shows an empty
                        ' target rather than the previous drive's target.
                        driveTarget = ""

                    Else
                        If regbootdrive_code = 0 And driveCount = 1 Then
                            targetsListView.Enabled = False
                        End If
                    End If
                End If
            Loop


            If targetsListView.Items.Count = 0 Then
                targetsListView.Enabled = False
            Else
                targetsListView.Enabled = True
            End If

            Call initar() 'call function

            '********************************************************
            '***************"About" tab section starts***************
            '********************************************************
        ElseIf mysanTabStrip.SelectedItem._ObjectDefault = "About" Then
            offradio.Visible = False
            onRadio.Visible = False
            addHostButton.Visible = False
            Remove.Visible = False
            SettingButton.Visible = False
            Diskmanagement.Visible = False
            refresh1.Visible = False
            targetAddButton.Visible = False
            targetRemoveButton.Visible = False
            refresh_general.Visible = False
            aboutframe.Item(6).Visible = True
            aboutframe.Item(6).Show()
            mysanStatusframe.Item(1).Visible = False
            mysanStatusframe.Item(1).Hide()
            connectionSettingFrame.Item(0).Visible = False
            connectionSettingFrame.Item(0).Hide()
            configuredHostsFrame.Item(2).Visible = False
            configuredHostsFrame.Item(2).Hide()
            assignedTargetsFrame.Item(3).Visible = False
            assignedTargetsFrame.Item(3).Hide()
            availableTargetsFrame.Item(4).Visible = False
            availableTargetsFrame.Item(4).Hide()
            accessControlFrame.Item(5).Visible = False
            accessControlFrame.Item(5).Hide()
            mibenixLinkLabel.Tag = mibenixLinkLabel.Text
            SupportLinkLabel.Tag = SupportLinkLabel.Text
            legalLabel.Tag = "http://www.vendor.example/products/mysan/legalnotice.htm"
        End If
reports_error: 
        If Err.Number = 53 Then
            If mysanTabStrip.SelectedItem._ObjectDefault = "Hosts" Then
                addHostButton.Enabled = False
            End If
        End If
	End Sub
	
	''' <summary>
	''' Always returns 0; its only effect is rebuilding the current tab.
	''' </summary>
	Function cal_tbl() As Object
        'This function will calculate the number of Targets from the targets.conf Table
		Call mysanTabStrip_ClickEvent(mysanTabStrip, New System.EventArgs())
		cal_tbl = 0
	End Function
	
	''' <summary>
	''' Always returns ""; its only effect is running the list's Click handler.
	''' </summary>
	Function targetlistviewclickfunction() As Object
        'On target list view click the data displayed in host drop down and assigned target list view.
		Call targetsListView_Click(targetsListView, New System.EventArgs())
		targetlistviewclickfunction = ""
	End Function
	
	''' <summary>
	''' Splits on any character of DelimiterTbl, merging runs and dropping leading and trailing
	''' delimiters; the token count goes into itemcount. Example: "a==b=" with "=" gives "a" and
	''' "b", with itemcount 2. Input with no token returns one empty string while itemcount is 0.
	''' </summary>
	Function SplitTbl(ByRef Text_Renamed As String, Optional ByRef DelimiterTbl As String = " ") As String()
        'Spliting the API to pick the target IQN
        Dim ai As Integer
        itemcount = 0
        Dim bvendor(10) As String
        Dim y As Integer
        Dim pos As Integer
		y = 1
		For ai = y To Len(Text_Renamed)
			If Not InStr(DelimiterTbl, Mid((Text_Renamed), ai, 1), CompareMethod.Binary) = 0 Then
				' pos 0 means outside a token. String positions start at 1, so 0 never marks a
				' real start.
				If pos Then
					' The buffer starts with 11 slots and grows by 10 whenever it is full.
					If itemcount > UBound(bvendor) Then ReDim Preserve bvendor(itemcount + 10)
					bvendor(itemcount) = Mid((Text_Renamed), pos, ai - pos)
					itemcount = itemcount + 1
					pos = 0
				End If
			ElseIf pos = 0 Then 
				pos = ai
			End If
		Next ai
		' After the loop ai is Len + 1, so this takes the last token through the end of the
		' string.
		If pos Then
			If itemcount > UBound(bvendor) Then ReDim Preserve bvendor(itemcount + 10)
			bvendor(itemcount) = Mid((Text_Renamed), pos, ai - pos)
			itemcount = itemcount + 1
		End If
		If itemcount > 0 Then
			ReDim Preserve bvendor(itemcount - 1)
			SplitTbl = VB6.CopyArray(bvendor)
		Else
			SplitTbl = Split("", " ")
		End If
	End Function
	
	
    '#############################################################################################################################
    'Local Drive Information with CDRom and DVDTypes
	Private Function GetDriveString() As String

		Dim mybuf As String


		' 105 characters hold all 26 drive letters: 26 entries of 4 characters ("X:\" and its
		' null) plus the closing null. Trim then drops the unused spaces after it.
		mybuf = Space(105)

		If (GetLogicalDriveStrings(Len(mybuf), mybuf) <> 0) Then

			GetDriveString = Trim(mybuf)
		Else
			GetDriveString = ""
		End If
	End Function
	
    '#############################################################################################################################
	'Private functions

    '#############################################################################################################################
    'Strip all the tabbed for the drive information
	Private Function StripNulls(ByRef startstr As String) As String
		' Returns the text before the first null and removes that text and the null from startstr,
		' which is ByRef. With no null it returns "" and leaves startstr unchanged.
		Dim pos As Integer
		pos = InStr(startstr, Chr(0), CompareMethod.Binary)
		If pos Then
			StripNulls = Mid(startstr, 1, pos - 1)
			startstr = Mid((startstr), (pos + 1), Len(startstr))
		Else
			StripNulls = ""
		End If
	End Function
	
    '#############################################################################################################################
    'Takes the drive string and returns the drive type
	Public Function GetDriveTypeEx(ByRef sDrive As String) As Integer
		GetDriveTypeEx = GetDriveType(sDrive)
        If GetDriveTypeEx = DRIVE_CDROM Then
            ' sDrive is ByRef here and in GetMediaType, which strips the trailing backslash, so a
            ' CD-ROM drive's path comes back to the caller as "E:" rather than "E:\".
            GetDriveTypeEx = GetMediaType(sDrive) 'This method identifies the media type of the CD-ROM drive
        End If
	End Function
	
    '#############################################################################################################################
    'It identifies the media type of the drive
	Private Function GetMediaType(ByRef sDrive As String) As Integer
		Dim hFile As Integer
		'UPGRADE_WARNING: Arrays in structure typeMEDIA cannot be initialized with a New statement. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="814DF224-76BD-4BB4-BFFF-E2F4AB4A9C1C"'
		Dim typeMEDIA As GET_MEDIA_TYPES
		
		'Quantifies the received drive
		sDrive = UnQualifyPath(sDrive)
		Dim dwBytesReturned As Integer
		'UPGRADE_WARNING: Couldn't resolve default property of object MediaInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Dim ReturnedInfo, MediaInfo, thetype As Object
		
		ReturnedInfo = System.DBNull.Value
		MediaInfo = System.DBNull.Value
		thetype = System.DBNull.Value
		
		Dim lpSecurityAttributes, dwOutBufferSize As Integer
		
		'Opens the drive to obtain the driver
		hFile = CreateFile("\\.\" & UCase(sDrive), GENERIC_READ Or GENERIC_WRITE, FILE_SHARE_READ Or FILE_SHARE_WRITE, lpSecurityAttributes, OPEN_EXISTING, 0, lpSecurityAttributes)
		' GetMediaType stays 0 when the device cannot be opened or the request fails.
		If hFile <> INVALID_HANDLE_VALUE Then
			
			'Obtains the complete driver information
			Dim MediaOK As Integer
			'UPGRADE_WARNING: Couldn't resolve default property of object MediaInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			'UPGRADE_WARNING: Couldn't resolve default property of object ReturnedInfo. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			MediaOK = DeviceIoControl(hFile, IOCTL_STORAGE_GET_MEDIA_TYPES_EX, MediaInfo, 2048, ReturnedInfo, dwOutBufferSize, dwBytesReturned, thetype)
			
			If MediaOK Then
				GetMediaType = typeMEDIA.DeviceType
			End If
		End If
		
		Call CloseHandle(hFile)
	End Function
	
    '#############################################################################################################################
    'Format the path of the unit
	Private Function UnQualifyPath(ByRef sPath As String) As String
		' Trims the path and drops one trailing backslash. "E:\" becomes "E:", so CreateFile opens
		' the volume as "\\.\E:".
		If Len(sPath) > 0 Then
			sPath = Trim(sPath)
			If Microsoft.VisualBasic.Right(sPath, 1) = "\" Then
				UnQualifyPath = Microsoft.VisualBasic.Left(sPath, Len(sPath) - 1)
			Else
				UnQualifyPath = sPath
			End If
		Else
			UnQualifyPath = ""
		End If
	End Function
	
    '#############################################################################################################################
    'This function will round the numbers and gives the result. This function only gets the number and decimal points from
    'the disk drive pass as a parameter.
	Private Function RoundOff(ByVal value As Double, ByVal digits As Short) As Double
		'**********************************************************
		'********Round off function for Device free size***********
		'**********************************************************
		'Factor to move the decimal to the right digits places
		Dim factor As Double = Math.Pow(10, digits)
		
		'Round off and restore decimal to original position
		RoundOff = CShort(value * factor) / factor
	End Function
	
	
	
	
	
	''' <summary>
	''' Replays a left-button MouseUp at (1, 1), but only when the list has rows.
	''' </summary>
	Private Sub targetsListView_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles targetsListView.MouseClick
		Dim count As Integer
		count = sender.Items.count
		If count = 0 Then Exit Sub
			Call targetsListView_MouseUp(targetsListView, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 1))


	End Sub
End Class
