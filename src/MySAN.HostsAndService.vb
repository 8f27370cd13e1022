' Lists configured hosts, shows the drives assigned to the selected host, and switches a service
' on or off. Clicking a host reads initiators.conf to collect that host's drive letters. For each
' letter it then reads targets.conf for a label and asks the disk for its size and usage. Loading
' the form applies the theme and sets mysanRegistryValue, the folder that every configuration path
' here is built from. It also checks the adapters and both files, then picks the starting radio
' from the service status. Turning On re-validates every targets.conf line before starting the
' service, and after each SplitTbl call the code takes itemCount - 1 as the last index of the
' array just returned.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Friend Class MySAN
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Builds the assigned-targets rows in two passes. First it finds the focused host's drive
    ''' letters in initiators.conf and joins them with "+". Then, for each letter, it looks up a
    ''' label in targets.conf and fills the size and usage columns from the disk. The keyboard
    ''' handlers below call it directly, so it reads FocusedItem rather than the event arguments.
    ''' </summary>
    Public Sub hostListView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hostListView.Click
        Dim clickedHost As String
        Dim driveLetters As String
        Dim lastPart As Object
        Dim itemcheck As Boolean
        Dim linesplit() As String
        Dim initiatorList As String
        Dim initiatorCount As Long
        Dim nameLength As Object
        Dim holdName As Object
        Dim initiatorSplit() As String
        Dim targetsVolume() As String
        Dim loopcheck As Boolean
        Dim deviceCount As Object
        Dim textComp As Object
        Dim textCompare As Object
        Dim targetLine As String
        Dim targetLabel As String
        Dim DeviceLoopCount As Object
        Dim chrVolumename As String
        Dim FreeBytes As Decimal
        Dim TotalFreeBytes As Decimal
        Dim TotalBytes As Decimal
        Dim driveSize As Object
        Dim usedPercent As Object
        Dim serialNumber As String
        Dim volumeLabel As String
        Dim itemIndex As Object
        Dim val1 As Object
        Dim dynamicItemCount As Long
        Dim lastField As Object

        ' Cleared first, so an empty host list, which exits just below, also leaves this list
        ' empty.
        assignedTargetsListView.Items.Clear()

        If hostListView.Items.Count > 0 Then
            addHostButton.Enabled = True
            Remove.Enabled = True
        Else
            Exit Sub
        End If

        'Find the  highlighted text
        clickedHost = hostListView.FocusedItem.Text
        'Find the line in the file where the name has to be found
        FileOpen(2, mysanRegistryValue & "\initiators.conf", OpenMode.Input)
        ' Only lines containing "@" are examined, and each such line restarts the field scan. When
        ' several lines name the same host, the last match decides driveLetters.
        While Not EOF(2)
            i = 0
            initiatorList = LineInput(2)
            itemcheck = blockdiv_check((initiatorList))
            If itemcheck = True Then
                'split the text line based on the comma
                linesplit = SplitTbl(initiatorList, ",")
                'Find the line in the file where the name has to be found
                lastField = itemCount - 1
                ' lastField is fixed from the comma split, so later splits on "=", ":" and "@" do
                ' not change the loop bound.
                initiatorCount = 0
                loopcheck = True
                While initiatorCount <= lastField And loopcheck = True
                    If equal_check((linesplit(initiatorCount))) = True Then
                        ' A plain host entry such as host1=E splits into two pieces. Fields
                        ' carrying extra pieces split into more and go to the Else branch below.
                        initiatorSplit = SplitTbl(linesplit(initiatorCount), "=")
                        itemcount3 = itemCount - 1
                        ' With exactly one "=", the left side is the host name, and the last
                        ' character of the right side is its first drive letter.
                        If itemcount3 = 1 Then
                            ' A name containing any character nameOK rejects loses its first
                            ' character before the compare, so "*host1" compares as "host1". This
                            ' compare ignores case.
                            itemcheck = nameOK((initiatorSplit(0)))
                            If itemcheck = False Then
                                nameLength = Len(initiatorSplit(0))
                                holdName = Trim(Strings.Right(initiatorSplit(0), nameLength - 1))
                                textComp = StrComp(holdName, clickedHost, CompareMethod.Text)
                            Else
                                textComp = StrComp(initiatorSplit(0), clickedHost, CompareMethod.Text)
                            End If
                            If textComp = 0 Then
                                ' For the fields host1=E, BLOCKDEV@F, BLOCKDEV@G and clicked host
                                ' HOST1, driveLetters starts as "E" and this loop makes it
                                ' "E+F+G". The loop stops at the first following field that lacks
                                ' "@" or has another prefix.
                                driveLetters = Trim(Strings.Right(initiatorSplit(1), 1))
                                DeviceLoopCount = 0
                                While ((initiatorCount + 1) <= lastField And DeviceLoopCount = 0)
                                    itemcheck = blockdiv_check(linesplit(initiatorCount + 1))
                                    If itemcheck = True Then
                                        targetsVolume = SplitTbl(linesplit(initiatorCount + 1), "@")
                                        deviceCount = StrComp(targetsVolume(0), "BLOCKDEV", CompareMethod.Binary)
                                        If deviceCount = 0 Then
                                            driveLetters = driveLetters & "+" & targetsVolume(1)
                                            ' Advancing the index moves the lookahead, which
                                            ' always reads the field at initiatorCount + 1.
                                            initiatorCount = initiatorCount + 1
                                        Else

                                            DeviceLoopCount = 1
                                        End If
                                    Else
                                        DeviceLoopCount = 1
                                    End If
                                End While
                                ' Ends the field scan for this line once the host is found. The
                                ' outer loop still reads the rest of the file.
                                loopcheck = 0
                            End If
                        Else
                            ' With more than one "=", three tests run in order. If the left side
                            ' names the host, the result is "None". If the second-to-last piece,
                            ' split on ":", names it after its first character is dropped, the
                            ' drive comes from the last piece plus any BLOCKDEV fields. If a
                            ' middle piece names it, the result is "None".
                            itemcheck = nameOK((initiatorSplit(0)))
                            If itemcheck = False Then
                                nameLength = Len(initiatorSplit(0))
                                holdName = Trim(Strings.Right(initiatorSplit(0), nameLength - 1))
                                textComp = StrComp(holdName, clickedHost, CompareMethod.Text)
                            Else
                                textComp = StrComp(initiatorSplit(0), clickedHost, CompareMethod.Text)
                            End If
                            If textComp = 0 Then
                                driveLetters = "None"
                                loopcheck = 0
                            Else
                                targetsVolume = SplitTbl(initiatorSplit(itemcount3 - 1), ":")
                                lastPart = itemCount - 1
                                nameLength = Len(targetsVolume(lastPart))
                                holdName = Trim(Strings.Right(targetsVolume(lastPart), nameLength - 1))
                                ' Unlike the single-"=" branch, this compare and the middle-piece
                                ' compare below are case-sensitive.
                                textCompare = StrComp(holdName, clickedHost, CompareMethod.Binary)
                                If textCompare = 0 Then
                                    ' initiatorSplit(itemcount3) is the last "=" piece, and its
                                    ' final character is the drive letter.
                                    driveLetters = Trim(Strings.Right(initiatorSplit(itemcount3), 1))
                                    DeviceLoopCount = 0
                                    While ((initiatorCount + 1) <= lastField And DeviceLoopCount = 0)
                                        itemcheck = blockdiv_check(linesplit(initiatorCount + 1))
                                        If itemcheck = True Then
                                            targetsVolume = SplitTbl(linesplit(initiatorCount + 1), "@")
                                            deviceCount = StrComp(targetsVolume(0), "BLOCKDEV", CompareMethod.Binary)
                                            If deviceCount = 0 Then
                                                driveLetters = driveLetters & "+" & targetsVolume(1)
                                                initiatorCount = initiatorCount + 1
                                            Else
                                                DeviceLoopCount = 1
                                            End If
                                        Else
                                            DeviceLoopCount = 1
                                        End If
                                    End While
                                    loopcheck = 0
                                Else

                                    ' The middle pieces run from 1 to itemcount3 - 2. With three
                                    ' pieces (itemcount3 = 2) the range is 1 to 0, so the loop
                                    ' does not run.
                                    For val1 = 1 To itemcount3 - 2 'dynamic targets
                                        targetsVolume = SplitTbl(initiatorSplit(val1), ":")
                                        dynamicItemCount = itemCount - 1
                                        nameLength = Len(targetsVolume(dynamicItemCount))
                                        holdName = Trim(Strings.Right(targetsVolume(dynamicItemCount), nameLength - 1))
                                        textCompare = StrComp(holdName, clickedHost, CompareMethod.Binary)
                                        If textCompare = 0 Then
                                            driveLetters = "None"
                                            loopcheck = False
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                        End If
                    End If
                    initiatorCount = initiatorCount + 1
                End While

            Else
                DeviceLoopCount = 1
            End If
        End While
        FileClose(2)
        'Open file to find the volume number to which the initiator is connected
        itemcount2 = 0

        Dim initiatorTable() As String
        ' Each "+"-separated letter becomes one row, and i is both the table index and the row
        ' position.
        initiatorTable = SplitTbl(driveLetters, "+")
        itemIndex = itemCount - 1
        For i = 0 To itemIndex

            'To remove the error message  for the configured targets
            ' The previous drive's error, if any, is cleared first, so that this drive's errors are
            ' handled too.
            On Error GoTo -1
            On Error GoTo ErrorHandler
            ' A drive with no line in targets.conf shows no label.
            targetLabel = ""
            Dim diskset As Object
            ' targets.conf is reread for every drive. The last line whose first character after
            ' "@" matches the letter, ignoring case, supplies the label, which is the text before
            ' "=". For example, data=BLOCKDEV@E gives drive E the label "data".
            FileOpen(1, mysanRegistryValue & "\targets.conf", OpenMode.Input)
            While Not EOF(1)
                targetLine = LineInput(1)
                'Split the line based on "@" symbol
                linesplit = SplitTbl(targetLine, "@")
                itemcount2 = itemCount - 1
                diskset = StrComp(initiatorTable(i), Trim(Strings.Left(linesplit(1), 1)), vbTextCompare)

                If diskset = 0 Then
                    targetsVolume = SplitTbl(linesplit(0), "=")
                    targetLabel = targetsVolume(0)

                End If
            End While
            FileClose(1)
ErrorHandler:

            ' ErrorHandler is also reached by falling through after FileClose(1). Any error, such as
            ' 53 (file not found) or a line without "@", closes the file here.
            If Err.Number > 0 Then FileClose(1)
            chrVolumename = initiatorTable(i) & ":\"
            ' Size and usage come from the disk itself, whether or not a label was found and even
            ' after a handled file error.
            GetDiskFreeSpaceEx(chrVolumename, FreeBytes, TotalBytes, TotalFreeBytes)
            ' Dividing by 107374182.4, which is 1073741824 / 10, gives the total in tenths of
            ' 1073741824 bytes. A total of 10737418240 bytes gives 100.
            driveSize = Math.Round(TotalBytes / 107374182.4, 2)
            Call rgbGetVolume(chrVolumename, volumeLabel, serialNumber)
            ' A zero total gives a single "None" row at this position instead of the four columns.
            If driveSize > 0 Then

                ' With 10737418240 as the third value and 5368709120 as the fourth, this gives
                ' 50000. Multiplying by 100 and dividing by driveSize 100 leaves 50000, and the
                ' division by 1000 below turns it into "50%".
                usedPercent = (TotalBytes * 1000 - TotalFreeBytes * 1000) / 107374182.4
                ' This must run before driveSize is divided by 10 below. Moving it after that step
                ' would change the percentage tenfold.
                usedPercent = Math.Round((usedPercent * 100) / (driveSize))
                chrVolumename = UCase(initiatorTable(i)) & ":\"
                ' Inserting at i keeps the rows in the order of the letters in driveLetters.
                assignedTargetsListView.Items.Insert(i, chrVolumename) 'inserts the item in the listview control
                If (assignedTargetsListView.Items(i).SubItems.Count > 1) Then
                    assignedTargetsListView.Items(i).SubItems(1).Text = targetLabel
                Else
                    assignedTargetsListView.Items(i).SubItems.Insert(1, New ListViewItem.ListViewSubItem(Nothing, targetLabel))

                End If
                ' Two-decimal rounding turns tenths into whole units, so 100 becomes 10 and is
                ' shown as "10 GB".
                driveSize = Math.Round(driveSize / 10, 2)
                If assignedTargetsListView.Items(i).SubItems.Count > 2 Then
                    ' Insert the text in the third column of the corresponding row
                    assignedTargetsListView.Items(i).SubItems(2).Text = driveSize & " GB"
                Else
                    ' Insert the new item in the third column of the corresponding row
                    assignedTargetsListView.Items(i).SubItems.Insert(2, New ListViewItem.ListViewSubItem(Nothing, driveSize & " GB"))

                End If


                ' Scales the thousandfold value back to a percentage with one decimal.
                usedPercent = Math.Round((usedPercent / 1000), 1)
                If assignedTargetsListView.Items(i).SubItems.Count > 3 Then
                    ' Insert the text in the fourth column of the corresponding row
                    assignedTargetsListView.Items(i).SubItems(3).Text = usedPercent & "%"
                Else
                    ' Insert the new item in the fourth column of the corresponding row
                    assignedTargetsListView.Items(i).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, usedPercent & "%"))

                End If


            Else
                assignedTargetsListView.Items.Insert(i, "None")
            End If
        Next
        ' No letter produced a row, so the list still shows one "None" entry.
        If assignedTargetsListView.Items.Count = 0 Then assignedTargetsListView.Items.Insert(0, "None")

    End Sub


    ''' <summary>
    ''' Up, Down, Home and End re-run the click handler so the targets list follows keyboard
    ''' navigation. Other keys leave the list as it is.
    ''' </summary>
    Private Sub hostListView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles hostListView.KeyDown
        Select Case e.KeyValue
            Case System.Windows.Forms.Keys.Up
                hostListView_Click(hostListView, New System.EventArgs())
            Case System.Windows.Forms.Keys.Down
                hostListView_Click(hostListView, New System.EventArgs())
            Case System.Windows.Forms.Keys.End
                hostListView_Click(hostListView, New System.EventArgs())
            Case System.Windows.Forms.Keys.Home
                hostListView_Click(hostListView, New System.EventArgs())
        End Select
    End Sub

    ''' <summary>
    ''' Enter re-runs the click handler. The character is written back unchanged, and only a NUL
    ''' character is marked handled.
    ''' </summary>
    Private Sub hostListView_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles hostListView.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then hostListView_Click(hostListView, New System.EventArgs())
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Prepares the form in a fixed order: theme colors, the configuration folder, hidden buttons,
    ''' adapter information, then checks of the adapters and both files that decide whether On can
    ''' be chosen. Last comes the service status, which picks the radio that starts checked.
    ''' </summary>
    Private Sub MySAN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim otherCheck As Boolean
        Dim AdapterCount As Integer
        Dim adaptercheck As Boolean
        Dim filecheck As Boolean
        Dim targetcheck As Boolean
        Dim returnCount As Boolean
        Dim textCompare As String
        Dim themeSetting As Object
        onImage.Visible = False
        offImage.Visible = False

        '---------Theme setting-----

        themeSetting = RegistryReadTheme()

        ' Theme value 0 gives all seven frames and both radios one OLE color, and any other value
        ' gives them the other.
        If themeSetting = 0 Then
            connectionSettingFrame.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            mysanStatusframe.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            configuredHostsFrame.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            assignedTargetsFrame.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            availableTargetsFrame.Item(4).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            accessControlFrame.Item(5).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            aboutframe.Item(6).BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            offradio.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
            onRadio.BackColor = System.Drawing.ColorTranslator.FromOle(&H8000000F)
        Else
            connectionSettingFrame.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            mysanStatusframe.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            configuredHostsFrame.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            assignedTargetsFrame.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            availableTargetsFrame.Item(4).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            accessControlFrame.Item(5).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            aboutframe.Item(6).BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            offradio.BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
            onRadio.BackColor = System.Drawing.ColorTranslator.FromOle(&H8FFFFFFF)
        End If
        ' This must run before the file checks below and before any host click, because every
        ' configuration path is built from this folder.
        mysanRegistryValue = RegistryReadMysan()

        Diskmanagement.Visible = False
        addHostButton.Visible = False
        Remove.Visible = False
        mysanStatusframe.Item(1).Visible = True
        refresh_general.Visible = False
        targetAddButton.Visible = False
        targetRemoveButton.Visible = False
        SettingButton.Enabled = False
        onRadio.Enabled = True

        Get_Adapter_Information()
        get_ip_address()
        ' The form is shown and painted before the checks, so it is visible while they run.
        Me.Show()
        Me.Refresh()
        ' adaptercheck ends True only if at least one adapter row is checked, and the loop stops
        ' at the first checked one.
        If AdapterListView.Items.Count > 0 Then
            For AdapterCount = 0 To AdapterListView.Items.Count - 1
                If AdapterListView.Items(AdapterCount).Checked Then
                    adaptercheck = True
                    Exit For
                Else
                    adaptercheck = False
                End If
            Next
        Else
            adaptercheck = False
        End If
        'check the existance of the file
        otherCheck = File.Exists((mysanRegistryValue & "\initiators.conf"))
        filecheck = File.Exists((mysanRegistryValue & "\targets.conf"))
        targetcheck = False

        ' targetcheck becomes True if any line of targets.conf contains "@". The whole file is
        ' read either way.
        If filecheck = True Then
            FileOpen(1, (mysanRegistryValue & "\targets.conf"), OpenMode.Input)

            While Not EOF(1)
                textCompare = LineInput(1)
                returnCount = blockdiv_check(textCompare)
                If returnCount = True Then targetcheck = True
            End While

            FileClose(1)
        End If
        ' All four checks must pass. Otherwise On is disabled, Off is checked, and the jump skips
        ' the service query.
        If otherCheck = True And filecheck = True And adaptercheck = True And targetcheck = True Then
            onRadio.Enabled = True
        Else
            onRadio.Enabled = False
            offradio.Checked = True
            GoTo Errorhandler2
        End If

        If Not (Err.Number = 53) And adaptercheck = True Then
            onRadio.Enabled = True

        Else
            onRadio.Enabled = False
        End If

        Dim mydrv As String
        Dim ServiceName As String
        Dim servStat As String
        mydrv = ""
        ServiceName = "Mibenix MySAN"
        ' mydrv is passed as empty text along with the service name. The returned text is compared
        ' upper-cased, so any casing of "running" counts.
        servStat = ServiceStatus(mydrv, ServiceName)
        If UCase(servStat) = "RUNNING" Then
            onRadio.Enabled = True
            ' Changing Checked to True raises onRadio_CheckedChanged. That handler re-validates
            ' targets.conf and starts the service only when its status reads STOPPED.
            onRadio.Checked = True
        Else
            offradio.Checked = True
        End If
        If otherCheck = True And filecheck = True And adaptercheck = True Then
            onRadio.Enabled = True
        Else
            onRadio.Enabled = False
        End If
Errorhandler2:

    End Sub
    ''' <summary>
    ''' Returns True only when every character is a digit or ".". Empty text returns False, because
    ''' the result is only set inside the loop.
    ''' </summary>
    Private Function digitsAndDots(ByRef txt As String) As Boolean
        'To check only alphanumeric characters with dot(".") only
        Dim value As Object
        Dim a As Short
        For a = 1 To Len(txt)
            value = Mid(txt, a, 1)
            If (value >= "0" And value <= "9") Or value = "." Then
                digitsAndDots = True
            Else
                digitsAndDots = False
                Exit For
            End If
        Next a
    End Function

    ''' <summary>
    ''' Returns True only when every character is a lowercase a to z, a digit, ":" (code 58), "." or
    ''' "-". Uppercase letters, spaces, other symbols and empty text give False, the last because
    ''' the result is only set inside the loop. The click handler takes False as the cue to drop the
    ''' name's first character.
    ''' </summary>
    Private Function nameOK(ByRef txt As String) As Boolean
        Dim value As String
        Dim a As Short
        Dim KeyAsc As Integer
        For a = 1 To Len(txt)
            value = Mid(txt, a, 1)
            KeyAsc = Convert.ToInt32(CChar(value))
            If (KeyAsc >= 97 And KeyAsc <= 122) Or (KeyAsc >= 48 And KeyAsc <= 58) Or KeyAsc = 46 Or KeyAsc = 45 Then
                nameOK = True
            Else
                nameOK = False
                Exit For
            End If
        Next a
    End Function

    ''' <summary>
    ''' Returns True at the first "=" and False for text without one, including empty text. The
    ''' click handler uses it to pick name=value fields, and turning On requires it on every
    ''' targets.conf line.
    ''' </summary>
    Public Function equal_check(ByRef txt As String) As Boolean
        'To find the occurence of the symbol "="

        Dim value As Object
        Dim a As Short
        For a = 1 To Len(txt)
            value = Mid(txt, a, 1)
            If value = "=" Then
                equal_check = True
                Exit For
            Else
                equal_check = False
            End If
        Next a
    End Function

    ''' <summary>
    ''' Returns True at the first "@" and False for text without one, including empty text. Lines
    ''' and fields passing this test are the ones treated as drive entries by the click handler and
    ''' the load checks.
    ''' </summary>
    Private Function blockdiv_check(ByRef txt As String) As Boolean
        'To find the "@" symbol

        Dim value As Object
        Dim a As Short
        For a = 1 To Len(txt)
            value = Mid(txt, a, 1)
            If value = "@" Then
                blockdiv_check = True
                Exit For
            Else
                blockdiv_check = False
            End If
        Next a
    End Function

    Private Sub OKButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Okbutton.Click
        'Closing the MySAN GUI
        Me.Close()
    End Sub

    Private Sub offradio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles offradio.Click
        ' Clicking off while On is not checked does nothing. Mono's radio button turns Off over before
        ' Click even with AutoCheck off, so On is read, and Off is set back.
        If Not onRadio.Checked Then offradio.Checked = True : Exit Sub
        ' The notice opens with ServiceCancel focused and bound to Enter, so pressing Enter there
        ' cancels rather than confirms.
        Mibenix.ServiceNotify.ActiveControl = Mibenix.ServiceNotify.ServiceCancel
        Mibenix.ServiceNotify.AcceptButton = Mibenix.ServiceNotify.ServiceCancel

        ServiceNotify.Activate()
        Mibenix.ServiceNotify.Show()
        ' This form is disabled so that only the notice takes input.
        Me.Enabled = False
    End Sub

    Private Sub onRadio_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles onRadio.Click
        ' On is no longer checked when the Checked change has already refused the start.
        If onRadio.Checked Then offradio.Checked = False
        ' The handler is also called directly, so the checks run on every click, even when Checked
        ' did not change.
        onRadio_CheckedChanged(Me.onRadio, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Acts only when On is checked. It refuses the start, shows a message and sets the radios back
    ''' to Off in these cases: targets.conf is missing or empty, or any line is blank, lacks "=", or
    ''' has text after its first "=" that does not begin with BLOCKDEV in any case. Otherwise it
    ''' queries the service and starts it if stopped.
    ''' </summary>
    Private Sub onRadio_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles onRadio.CheckedChanged

        Dim intermvalue As String
        Dim textcheck As Object
        Dim initiatorcomp As Object
        Dim initiatortype As Object
        Dim targetSplit() As String
        Dim itemcheck As Object
        Dim keyDeny As Object
        Dim service As String

        ' GlobalCheckEnableVariable works as a one-shot skip: when it is set, the next call clears
        ' it and returns without any check.
        If GlobalCheckEnableVariable = True Then
            GlobalCheckEnableVariable = False
            Exit Sub
        End If

        If eventSender.Checked Then
            On Error GoTo errcall
            If Not File.Exists((mysanRegistryValue & "\targets.conf")) Then
                keyDeny = MsgBox("Mibenix MySAN Service cannot be started. Please add Target before starting the service.", MsgBoxStyle.Information)
                offradio.Checked = True
                ' Setting On to False re-enters this handler, which then does nothing because the
                ' sender is unchecked.
                onRadio.Checked = False
                Exit Sub
            End If
            'Check whether any target is configured; if no target is
            'configured the Mibenix MySAN Service cannot be started
            FileOpen(1, mysanRegistryValue & "\targets.conf", OpenMode.Input)
            ' An empty file is refused here, because the line loop below would never run and
            ' nothing would stop the start.
            If EOF(1) Then
                keyDeny = MsgBox("Mibenix MySAN Service cannot be started. Please add Target before starting the service.", MsgBoxStyle.Information)
                offradio.Checked = True
                onRadio.Checked = False
                FileClose(1)
                Exit Sub
            End If

            While Not EOF(1)
                intermvalue = LineInput(1)
                textcheck = Len(intermvalue)
                'check to see if the string in the file has minimum character count

                If textcheck = 0 Then
                    keyDeny = MsgBox("Mibenix MySAN Service cannot be started. Please add Target before starting the service.", MsgBoxStyle.Information)
                    offradio.Checked = True
                    onRadio.Checked = False
                    FileClose(1)
                    Exit Sub
                End If
                'Check whether the target line terminal symbol for the target configured is valid or not
                textcheck = equal_check(intermvalue)
                If textcheck = False Then
                    keyDeny = MsgBox("Mibenix MySAN Service cannot be started. Please add Target before starting the service.", MsgBoxStyle.Information)
                    offradio.Checked = True
                    onRadio.Checked = False
                    FileClose(1)
                    Exit Sub
                End If
                targetSplit = SplitTbl(intermvalue, "=")
                itemcheck = itemCount - 1
                'Check whether the targets file contains the key word "blockdev" or not
                initiatorcomp = StrComp(Trim(Strings.Left(targetSplit(1), 8)), "BLOCKDEV", vbTextCompare)
                If initiatorcomp <> 0 Then
                    keyDeny = MsgBox("Mibenix MySAN Service cannot be started. Targets may not be available.", MsgBoxStyle.Information)
                    offradio.Checked = True
                    onRadio.Checked = False
                    FileClose(1)
                    Exit Sub
                End If

            End While

            FileClose(1)

            'checks the availbilty of target and mibenix mysan status
            intermvalue = ""
            service = "Mibenix MySAN"
            'service status check is carried out using "ServiceStatus" function

            initiatortype = ServiceStatus(intermvalue, service)
            ' Only a STOPPED status, in any case, triggers a start. Any other status leaves the
            ' service as it is.
            If UCase(initiatortype) = "STOPPED" Then
                service = ""
                intermvalue = "Mibenix MySAN"
                'If the service is stopped then the service is started
                ServiceStart(service, intermvalue)

            End If
' This label is also reached by falling through, so errcall is called only when an error was
' actually raised.
errcall:
            If Err.Number > 0 Then errcall(Err.Number)
        End If
    End Sub
End Class
