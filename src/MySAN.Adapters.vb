' Drives the adapter, host-assignment and colour handlers of the main form, and declares the
' structures and kernel32/Iphlpapi entry points that mirror IP Helper data. The adapter click and
' check handlers uncheck every row, refuse a row whose third column reads "DHCP enabled" or
' "Network Unplugged", and otherwise check it and rewrite the ServerIP line of mysan.conf with
' that row's text. GlobalAdapterCheckVariable is the shared flag: code sets it before changing a
' row's Checked state, and ItemChecked clears it and returns instead of redoing the work. The host
' dropdown handler finds the target's current host in initiators.conf, then either grants access
' directly or raises the warning form.
Option Strict Off
Option Explicit On
Partial Friend Class MySAN
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

#Region "API Declarations"
    Private Structure OSVERSIONINFO
        Dim OSVSize As Integer
        Dim dwVerMajor As Integer
        Dim dwVerMinor As Integer
        Dim dwBuildNumber As Integer
        Dim PlatformID As Integer
        ''' <summary>
        ''' ByValArray with SizeConst 128 embeds exactly 128 characters inline when marshalled,
        ''' while VBFixedString gives the same length to VB file I/O.
        ''' </summary>
        <VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
    End Structure
#End Region

    ''' <summary>
    ''' The array member starts as Nothing, so Initialize must run before MediaInfo is read or
    ''' marshalled.
    ''' </summary>
    Private Structure GET_MEDIA_TYPES


        Dim DeviceType As Integer
        Dim MediaInfoCount As Integer

        <VBFixedArray(10)> Public MediaInfo() As DEVICE_MEDIA_INFO
        Sub Initialize()
            ' ReDim with upper bound 10 yields 11 elements (0 to 10), matching VBFixedArray(10).
            ReDim MediaInfo(10)
        End Sub
    End Structure
    Private Structure DEVICE_MEDIA_INFO
        Dim Cylinders As Double
        Dim MediaType As Integer
        Dim TracksPerCylinder As Integer
        Dim SectorsPerTrack As Integer
        Dim BytesPerSector As Integer
        Dim NumberMediaSides As Integer
        Dim MediaCharacteristics As Integer
    End Structure

    '****************************************************************************
    '*** IPUtilities-Structures: Common structures for the various functions
    Structure IPConfigConst
        ''' <summary>
        ''' Only constants live here apart from the Char array below, which is the instance member a
        ''' VB structure must declare; other structures use these sizes in their SizeConst values.
        ''' </summary>
        Const MAX_ADAPTER_NAME = 128
        Const MAX_HOSTNAME_LEN = 128
        Const MAX_DOMAIN_NAME_LEN = 128
        Const MAX_SCOPE_ID_LEN = 256
        Const MAX_ADAPTER_DESCRIPTION_LENGTH = 128
        Const MAX_ADAPTER_NAME_LENGTH = 256
        Const MAX_ADAPTER_ADDRESS_LENGTH = 8
        Const DEFAULT_MINIMUM_ENTITIES = 32
        <VBFixedString(MAX_ADAPTER_DESCRIPTION_LENGTH), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_ADAPTER_DESCRIPTION_LENGTH)> Public IPConfigConstFunction() As Char
        ''' <summary>
        ''' These are the standard Win32 codes: 0 for success, and 111 when the caller's buffer is
        ''' too small for the IP Helper result.
        ''' </summary>
        Const ERROR_BUFFER_OVERFLOW = 111
        Const ERROR_SUCCESS = 0
    End Structure


    Structure IPAddrString
        Dim NextPointer As System.IntPtr
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=16)> Public IPAddressString As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=16)> Public IPMaskString As String
        Dim Context As Integer
    End Structure
    ''' <summary>
    ''' Each name field is its limit plus 4, for example 128 + 4 = 132 characters for HostName, so
    ''' the layout keeps native field sizes.
    ''' </summary>
    Structure FixedInfoDetails
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_HOSTNAME_LEN + 4)> Public HostName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_DOMAIN_NAME_LEN + 4)> Public DomainName As String
        Dim CurrentServerList As System.IntPtr  'IPAddrStringPtr
        ''' <summary>
        ''' The first DNS server is embedded here; later servers are reached by following its
        ''' NextPointer with CopyMemoryIPAddrString.
        ''' </summary>
        Dim DnsServerList As IPAddrString
        Dim NodeType As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_SCOPE_ID_LEN + 4)> Public ScopeId As String
        Dim EnableRouting As Integer
        Dim EnableProxy As Integer
        Dim EnableDns As Integer
    End Structure
    Structure IPAdapterTypes
        ''' <summary>
        ''' These values are what IPAdapterInfo.Type holds for each kind of interface.
        ''' </summary>
        Const MIB_IF_TYPE_OTHER = 1
        Const MIB_IF_TYPE_ETHERNET = 6
        Const MIB_IF_TYPE_TOKENRING = 9
        Const MIB_IF_TYPE_FDDI = 15
        Const MIB_IF_TYPE_PPP = 23
        Const MIB_IF_TYPE_LOOPBACK = 24
        Const MIB_IF_TYPE_SLIP = 28
        <VBFixedString(IPConfigConst.MAX_ADAPTER_DESCRIPTION_LENGTH), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=IPConfigConst.MAX_ADAPTER_DESCRIPTION_LENGTH)> Public IPAdapterTypesFunction() As Char
    End Structure
    ''' <summary>
    ''' Adapters form a chain through NextPointer; CopyMemoryIPAdapterInfoP copies the next record
    ''' from that address. Address has 8 bytes of room, and AddressLength says how many are in use.
    ''' </summary>
    Structure IPAdapterInfo
        Dim NextPointer As System.IntPtr
        Dim ComboIndex As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_ADAPTER_NAME_LENGTH + 4)> Public AdapterName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_ADAPTER_DESCRIPTION_LENGTH + 4)> Public Description As String
        Dim AddressLength As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SIZECONST:=IPConfigConst.MAX_ADAPTER_ADDRESS_LENGTH)> Public Address() As Byte
        Dim Index As Integer
        Dim Type As Integer
        Dim DhcpEnabled As Integer
        Dim CurrentIPAddress As System.IntPtr 'IPAddrStringPtr
        Dim IPAddressList As IPAddrString
        Dim GatewayList As IPAddrString
        Dim DhcpServer As IPAddrString
        ''' <summary>
        ''' A Boolean field is marshalled as a 4-byte value by default, which keeps the following
        ''' fields at their native offsets.
        ''' </summary>
        Dim HaveWins As Boolean
        Dim PrimaryWinsServer As IPAddrString
        Dim SecondaryWinsServer As IPAddrString
        Dim LeaseObtained As Integer
        Dim LeaseExpires As Integer

    End Structure
    ''' <summary>
    ''' CharSet.Auto makes Name marshal as Unicode on Windows NT-family systems, with room for 128
    ''' characters.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Auto)> Structure IPAdapterIndexMap
        Dim Index As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, sizeconst:=IPConfigConst.MAX_ADAPTER_NAME)> Public Name As String
    End Structure
    ''' <summary>
    ''' Only one index-map entry fits in this layout, so NumAdapters can exceed what this structure
    ''' holds.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Auto)> Structure IPInterfaceInfo

        Dim NumAdapters As Integer
        Dim Adapter As IPAdapterIndexMap

    End Structure
    ''' <summary>
    ''' LibWrapInteger is the instance member that lets this structure carry the Declare statements.
    ''' </summary>
    Structure LibWrap
        Dim LibWrapInteger As Integer


        ''' <summary>
        ''' These CopyMemory declarations share one entry point, kernel32's RtlMoveMemory, and differ
        ''' only in parameter types, so each structure gets its own overload. The size passed must not
        ''' exceed the destination structure.
        ''' </summary>
        Public Declare Auto Sub CopyMemoryFixedInfo Lib "Kernel32.dll" Alias "RtlMoveMemory" (<Runtime.InteropServices.Out()> ByRef dest As FixedInfoDetails, ByVal source() As Byte, ByVal size As Integer)
        ''' <summary>
        ''' Takes a raw pointer, so it can follow NextPointer values through an address list node by
        ''' node.
        ''' </summary>
        Public Declare Auto Sub CopyMemoryIPAddrString Lib "Kernel32.dll" Alias "RtlMoveMemory" (ByRef dest As IPAddrString, ByVal source As System.IntPtr, ByVal size As Integer)
        Public Declare Auto Sub CopyMemoryIPAdapterInfo Lib "Kernel32.dll" Alias "RtlMoveMemory" (ByRef dest As IPAdapterInfo, ByVal source() As Byte, ByVal size As Integer)
        Public Declare Auto Sub CopyMemoryIPAdapterInfoP Lib "Kernel32.dll" Alias "RtlMoveMemory" (ByRef dest As IPAdapterInfo, ByVal source As System.IntPtr, ByVal size As Integer)
        ''' <summary>
        ''' The source is a ByRef Byte, so a caller passes a buffer element to mark where copying
        ''' starts.
        ''' </summary>
        Public Declare Auto Sub CopyMemoryInt Lib "Kernel32.dll" Alias "RtlMoveMemory" (ByRef dest As Integer, ByRef source As Byte, ByVal size As Integer)
        Public Declare Auto Sub CopyMemoryIPAdapterIndexMap Lib "Kernel32.dll" Alias "RtlMoveMemory" (ByRef dest As IPAdapterIndexMap, ByRef source As Byte, ByVal size As Integer)
        ''' <summary>
        ''' Both functions take the index map by reference and return ERROR_SUCCESS (0) on success.
        ''' </summary>
        Public Declare Auto Function IpReleaseAddress Lib "Iphlpapi.dll" (ByRef AdapterInfo As IPAdapterIndexMap) As Integer
        Public Declare Auto Function IpRenewAddress Lib "Iphlpapi.dll" (ByRef AdapterInfo As IPAdapterIndexMap) As Integer
    End Structure


    ''' <summary>
    ''' Finds which host currently owns the focused target, then grants access directly when none
    ''' does, or shows the access-control warning when the owner changes. It needs a selected
    ''' dropdown item and a focused target row.
    ''' </summary>
    Private Sub hostDropDown_DropDownClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles hostDropDown.DropDownClosed
        Dim MESSGBOXSTATUS As Boolean 'returns true if warning dialogue OK button is tapped
        Dim yesbutton As New System.Windows.Forms.Button
        Dim current_item As Integer
        Dim add_access_status As Object
        Dim add_accessvalue As String
        Dim warningform As Object = New accesscontrolwarning
        Dim inhibitcount As Boolean
        Dim noassignstring As String
        Dim ariesstr As String
        Dim nobutton As New System.Windows.Forms.Button
        ' Cleared first, so a value from an earlier selection cannot survive a pass that finds no
        ' match.
        previouslyAssignedHost = ""
        'Need to check to see if something has been assigned to this target. If so, notifying on pulldown will be
        'Done later
        inhibitcount = True 'Prevents the dialog box form displaying before check below has been completed
        MESSGBOXSTATUS = False 'generally assume new pick up, else it will be due a IDNO button being pressed
        ariesstr = hostDropDown.SelectedItem.ToString
        Dim SearchStr As String
        Dim SearchStr2 As String
        Dim currentselection As String
        Dim noassign As Boolean
        noassign = False
        ' The lowercase letter is kept for the add_access argument; the search key uses the
        ' uppercase form. For a target named "b…", SearchStr becomes "BLOCKDEV@B".
        SearchStr2 = LCase(Trim(Strings.Left(targetsListView.FocusedItem.Text, 1)))
        SearchStr = "BLOCKDEV@" + UCase$(SearchStr2)
        ' initiators.conf is read from the folder held in mysanRegistryValue.
        Dim sr As IO.StreamReader = IO.File.OpenText(mysanRegistryValue & "\initiators.conf")
        Dim str() As String
        Dim D() As String
        Dim fieldindex As Integer
        Dim input As String
        Dim n As Integer
        Dim A As Integer
        Do While sr.Peek <> -1
            input = sr.ReadLine
            ' Fields are split on both ':' and ','. The line "hostA=iqn:BLOCKDEV@B" gives
            ' "hostA=iqn" and "BLOCKDEV@B", so it matches.
            D = input.Split(":"c, ","c)
            A = D.Length()
            For fieldindex = 0 To A - 1
                If D(fieldindex) = SearchStr Then
                    noassign = True
                    If noassign = True Then
                        ' Splitting on "=" leaves the text before the first '=' in str(0), "hostA"
                        ' in the example above.
                        str = input.Split("=")
                        ' The GoTo leaves both loops at the first matching line, so a later line
                        ' naming the same device is never read.
                        GoTo exit2
                    End If
                End If
            Next
            n = n + 1
        Loop

exit2:
        sr.Close()
        ' count is a form-level counter; it is reset here and incremented only when the handler
        ' reaches the grant or warning path.
        count = 0
        selectedmysanhost.Text = hostDropDown.Text
        If noassign = True Then
            previouslyAssignedHost = str(0)
        Else
            previouslyAssignedHost = "None" ' Default
        End If
        Refresh()

        ' Warning text is prepared only on the Targets tab.
        If mysanTabStrip.SelectedItem._ObjectDefault = "Targets" Then
            currentselection = selectedmysanhost.Text
            ' StrComp with CompareMethod.Text ignores case and returns 0 when the names match; the
            ' result is held as a string and compared with 0 under Option Strict Off.
            noassignstring = CStr(StrComp(ariesstr, previouslyAssignedHost, CompareMethod.Text))
            targetRemoveButton.Enabled = False
            If Len(selectedHostName) > 0 Then
                ' selectedHostName still holds the previous dropdown text, so the warning is
                ' worded only when an earlier pick exists, is not "None", and differs from the new
                ' one.
                If selectedHostName <> "None" And noassignstring <> 0 Then
                    currentselection = selectedHostName
                    MESSGBOXSTATUS = True
                    accesscontrolwarning.Label1.Text = "WARNING: The access control for iSCSI target " & targetsListView.FocusedItem.SubItems(3).Text & " will now be changed. Any current sessions will be disconnected, and the previously selected host will lose access to this iSCSI target. Are you sure that you want to continue?"
                End If
            End If
        End If
        ' Recorded after the check above, so the next call compares against this pick.
        selectedHostName = hostDropDown.Text
        hostListView.Refresh()
        inhibitcount = False
        targetRemoveButton.Enabled = True
        Visible = True
        Enabled = True
        ' Choosing the host that already owns the target changes nothing, so the grant and warning
        ' steps are skipped.
        If previouslyAssignedHost = ariesstr Then
            GoTo exit1
        End If

        If previouslyAssignedHost = "None" Then
            ' The argument is the host and the target letter separated by a space, for example
            ' "hostA b".
            add_accessvalue = ariesstr & " " & LCase(Trim(Strings.Left(targetsListView.FocusedItem.Text, 1)))
            add_access_status = add_access(add_accessvalue)
            hostDropDown.Enabled = True
        Else
            ' The form is disabled while the warning is shown, and Cancel is both the active and
            ' the accept button, so pressing Enter declines the change.
            changeevent()
            Enabled = False
            accesscontrolwarning.ActiveControl = accesscontrolwarning.CancelButton_Renamed
            accesscontrolwarning.AcceptButton = accesscontrolwarning.CancelButton_Renamed
            accesscontrolwarning.Visible = True
            hostDropDown.Enabled = True
        End If
        count = count + 1


exit1:
    End Sub

    ''' <summary>
    ''' Clears the focused row's highlight, then runs the click logic with a synthetic left click;
    ''' the click handler never reads its mouse arguments, so the coordinates (1,1) have no effect.
    ''' </summary>
    Private Sub AdapterListView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles AdapterListView.DoubleClick
        Dim count As Integer
        Dim index As Integer
        count = sender.Items.count
        If count = 0 Then Exit Sub
        index = sender.focuseditem.index
        AdapterListView.Items(index).Selected = False
        AdapterListView.Items(index).BackColor = System.Drawing.Color.White
        Call AdapterListView_MouseClick(AdapterListView, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 1))

    End Sub

    ''' <summary>
    ''' A real click also raises MouseClick after MouseDown, so the click logic runs once from here
    ''' and once from that event.
    ''' </summary>
    Private Sub AdapterListView_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AdapterListView.MouseDown
        Dim count, index As Integer
        count = sender.Items.count
        If count = 0 Then Exit Sub
        index = sender.focuseditem.index
        AdapterListView.Items(index).Selected = False
        AdapterListView.Items(index).BackColor = System.Drawing.Color.White
        Call AdapterListView_MouseClick(AdapterListView, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 1))
    End Sub

    Private Sub AdapterListView_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AdapterListView.MouseDoubleClick
        Dim count, index As Integer
        count = sender.Items.count
        If count = 0 Then Exit Sub
        index = sender.focuseditem.index
        AdapterListView.Items(index).Selected = False
        AdapterListView.Items(index).BackColor = System.Drawing.Color.White
        Call AdapterListView_MouseClick(AdapterListView, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 1, 1, 1))

    End Sub

    ''' <summary>
    ''' Makes the focused adapter the single checked row and writes its third-column text into the
    ''' ServerIP line of mysan.conf.
    ''' </summary>
    Private Sub AdapterListView_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles AdapterListView.MouseClick
        Dim item As Integer
        Dim Z As Short
        Dim File_array() As String
        Dim string_to_search As String

        Dim current_item As Integer
        Dim count As Integer, j As Integer
        Dim old_string As Object
        Dim new_string As String

        count = sender.Items.count
        If count = 0 Then Exit Sub

        Dim index As Integer
        index = sender.focuseditem.index
        ' selectedAdapterIndex is form-level and records the row other code acts on.
        selectedAdapterIndex = index
        AdapterListView.Items(index).Selected = False
        j = 0

        ' The flag is raised before each Checked change so ItemChecked returns early; it is also
        ' lowered here in case no event fired to clear it.
        For ITEM_count = 0 To AdapterListView.Items.Count - 1
            GlobalAdapterCheckVariable = True
            AdapterListView.Items(ITEM_count).Checked = False
            AdapterListView.Items(ITEM_count).Selected = False
            GlobalAdapterCheckVariable = False
        Next


        Dim current_index As Int32
        current_index = AdapterListView.FocusedItem.Index
        ' The third column holds either an address or one of these two status texts, and a status
        ' text cannot become ServerIP.
        If AdapterListView.Items(current_index).SubItems(2).Text = "DHCP enabled" Or AdapterListView.Items(current_index).SubItems(2).Text = "Network Unplugged" Then
            AdapterListView.Items(current_index).Selected = False
            GlobalAdapterCheckVariable = True
            AdapterListView.Items(current_index).Checked = False
            GlobalAdapterCheckVariable = False
            SettingButton.Enabled = False
            Exit Sub
        Else
            AdapterListView.Items(current_index).Selected = True
            GlobalAdapterCheckVariable = True
            AdapterListView.FocusedItem.Checked = True
            AdapterListView.Items(current_index).Checked = True
            GlobalAdapterCheckVariable = False
            SettingButton.Enabled = True
        End If
        Z = 0
        ' From here, any file error closes channels 2 and 3 and passes Err.Number to errcall.
        On Error GoTo errcallexit

        ' Every line is loaded into the form-level mysanstring array first, because the same file
        ' is reopened for output below.
        FileOpen(2, mysanRegistryValue & "\mysan.conf", OpenMode.Input, , OpenShare.Default)
        Do While (Not EOF(2))
            mysanstring(Z) = LineInput(2)
            Z = Z + 1
        Loop
        FileClose(2)
        For item = 0 To Z - 1
            Dim current_item_value As String
            current_item_value = mysanstring(item)
            File_array = SplitTbl(current_item_value, "=")
            For current_item = 0 To itemcount - 1
                ' itemcount is form-level and must not exceed the number of fields each line
                ' splits into, or the out-of-range index jumps to the error handler.
                old_string = StrComp(File_array(current_item), "ServerIP", CompareMethod.Text)
                If old_string = 0 Then
                    current_item_value = File_array(0) & "=" & AdapterListView.FocusedItem.SubItems(2).Text
                End If
            Next
            mysanstring(item) = current_item_value
        Next
        FileOpen(3, mysanRegistryValue & "\mysan.conf", OpenMode.Output, , OpenShare.Default)
        ' After the loop above, item equals Z, so exactly the Z lines that were read are written
        ' back.
        For array_count = 0 To item - 1
            PrintLine(3, mysanstring(array_count))
        Next

        FileClose(2)
        FileClose(3)
        Exit Sub
errcallexit:
        If Err.Number > 0 Then
            FileClose(2)
            FileClose(3)
            errcall(Err.Number)
        End If
    End Sub
    ''' <summary>
    ''' Same single-check and ServerIP rewrite as the click handler, but driven by the row whose
    ''' check box changed (e.Item) rather than the focused row.
    ''' </summary>
    Private Sub AdapterListView_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles AdapterListView.ItemChecked
        ' A raised flag means the change came from code, so it is cleared and no work is done.
        If GlobalAdapterCheckVariable Then
            GlobalAdapterCheckVariable = False
            Exit Sub
        End If
        'Change binding information option

        Dim count As Integer 'used for loops
        Dim check_value As Integer
        Dim listviewnumber As Integer
        Dim current_item As Integer
        Dim j As Integer
        Dim File_array() As String
        Dim item As Integer 'used for loops
        Dim k As Integer 'used for loops
        Dim ipaddress As String
        Dim string_to_search As String

        count = sender.Items.count
        If count = 0 Then Exit Sub
        Dim index As Integer = e.Item.Index
        selectedAdapterIndex = index
        ipaddress = ""
        ' The row text is read before the loop below unchecks every row.
        ipaddress = AdapterListView.Items(index).SubItems(2).Text

        check_value = AdapterListView.Items.Count
        For j = 0 To check_value - 1
            GlobalAdapterCheckVariable = True
            AdapterListView.Items(j).Checked = False
            AdapterListView.Items(j).Selected = False
            GlobalAdapterCheckVariable = False
        Next
        ' Rows showing these two texts are refused, as in the click handler.
        If ipaddress = "DHCP enabled" Or ipaddress = "Network Unplugged" Then
            GlobalAdapterCheckVariable = True
            AdapterListView.Items(index).Checked = False
            AdapterListView.Items(index).Selected = False
            SettingButton.Enabled = False
            GlobalAdapterCheckVariable = False
            Exit Sub
        End If
        GlobalAdapterCheckVariable = True
        AdapterListView.Items(index).Checked = True
        AdapterListView.Items(index).Selected = True
        SettingButton.Enabled = True
        GlobalAdapterCheckVariable = False
        On Error GoTo error_handler
        ' mysan_loop is a form-level line counter, reset before the file is read.
        mysan_loop = 0
        FileOpen(2, mysanRegistryValue & "\mysan.conf", OpenMode.Input, , OpenShare.Default)
        Do While (Not EOF(2))
            mysanstring(mysan_loop) = LineInput(2)
            mysan_loop = mysan_loop + 1
        Loop
        FileClose(2)
        For item = 0 To mysan_loop - 1
            Dim current_item_value As String
            current_item_value = mysanstring(item)
            File_array = SplitTbl(current_item_value, "=")
            For current_item = 0 To itemcount - 1
                ' StrComp returns 0 when a field equals "ServerIP" regardless of case.
                k = StrComp(File_array(current_item), "ServerIP", CompareMethod.Text)
                If k = 0 Then
                    current_item_value = File_array(0) & "=" & ipaddress
                End If
            Next
            mysanstring(item) = current_item_value
        Next
        FileOpen(3, mysanRegistryValue & "\mysan.conf", OpenMode.Output, , OpenShare.Default)
        ' item equals mysan_loop after the loop above, so every line read is written back.
        For array_count = 0 To item - 1
            PrintLine(3, mysanstring(array_count))
        Next

        FileClose(2)
        FileClose(3)
        Exit Sub
error_handler:
        If Err.Number > 0 Then
            FileClose(2)
            FileClose(3)
            errcall(Err.Number)
        End If
    End Sub

    ''' <summary>
    ''' Recolours the seven frames and the two radio buttons whenever system colours change, using
    ''' one colour value when RegistryReadTheme returns 0 and another for any other value.
    ''' </summary>
    Private Sub MySAN_SystemColorsChanged(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.SystemColorsChanged
        Dim componentarray As Object

        componentarray = RegistryReadTheme()
        If componentarray = 0 Then 'Standard Theme
            connectionSettingFrame.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            mysanStatusframe.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            configuredHostsFrame.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            assignedTargetsFrame.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            availableTargetsFrame.Item(4).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            accessControlFrame.Item(5).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            aboutframe.Item(6).BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            offradio.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
            onRadio.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
        Else
            connectionSettingFrame.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            mysanStatusframe.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            configuredHostsFrame.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            assignedTargetsFrame.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            availableTargetsFrame.Item(4).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            accessControlFrame.Item(5).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            aboutframe.Item(6).BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            offradio.BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
            onRadio.BackColor = System.Drawing.ColorTranslator.FromOle(-1879048193)
        End If
    End Sub


    ''' <summary>
    ''' Moving with Up, Down, Home, End, PageUp or PageDown changes the focused row without a click,
    ''' so the click handler is run to update the form for the new row.
    ''' </summary>
    Private Sub hostListView_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles hostListView.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyValue

        If ((KeyCode = System.Windows.Forms.Keys.Up) Or (KeyCode = System.Windows.Forms.Keys.Down) Or (KeyCode = System.Windows.Forms.Keys.End) Or (KeyCode = System.Windows.Forms.Keys.Home)) Or (KeyCode = System.Windows.Forms.Keys.PageDown) Or (KeyCode = System.Windows.Forms.Keys.PageUp) Then
            hostListView_Click(hostListView, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' A click in the assigned-targets list turns off the Remove button.
    ''' </summary>
    Private Sub assignedTargetsListView_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles assignedTargetsListView.Click
        Remove.Enabled = False
    End Sub
End Class
