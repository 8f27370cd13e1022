' Declares Windows IP Helper structure layouts and a set of RtlMoveMemory overloads, then uses
' them in Main_Renamed to read the machine's network parameters and adapter list. Each query is
' made twice: first with an empty buffer to learn the size it needs, then with a buffer of that
' size. The raw bytes are copied into FIXED_INFO or IP_ADAPTER_INFO. The native linked lists
' inside those structures are then walked by following each Next_Renamed address until it is zero.
' The field layouts must match the native ones byte for byte, because each copy is sized with
' Marshal.SizeOf or Len.
Option Strict Off
Option Explicit On
Module Module4
	
    Public Declare Function getadaptersaddresss Lib " " () As Object

	''' <summary>
	''' These lengths set the SizeConst of the fixed arrays below, so each one decides how many
	''' bytes its field takes and where every later field starts.
	''' </summary>
	Public Const MAX_HOSTNAME_LEN As Short = 132
	Public Const MAX_DOMAIN_NAME_LEN As Short = 132
	Public Const MAX_SCOPE_ID_LEN As Short = 260 'was 256
	Public Const MAX_ADAPTER_NAME_LENGTH As Short = 260
	Public Const MAX_ADAPTER_ADDRESS_LENGTH As Short = 8
	Public Const MAX_ADAPTER_DESCRIPTION_LENGTH As Short = 132
	''' <summary>
	''' Status returned when the buffer given is too small; Main_Renamed accepts it, like 0, on the
	''' first call as the cue to allocate and call again.
	''' </summary>
	Public Const ERROR_BUFFER_OVERFLOW As Short = 111
	''' <summary>
	''' Adapter Type values that Main_Renamed matches to pick a label; any other value leaves
	''' Type_Renamed holding the previous adapter's label.
	''' </summary>
	Public Const MIB_IF_TYPE_ETHERNET As Short = 6
	Public Const MIB_IF_TYPE_TOKENRING As Short = 9
	Public Const MIB_IF_TYPE_FDDI As Short = 15
	Public Const MIB_IF_TYPE_PPP As Short = 23
	Public Const MIB_IF_TYPE_LOOPBACK As Short = 24
	Public Const MIB_IF_TYPE_SLIP As Short = 28
	
	''' <summary>
	''' One node of a native address list: Next_Renamed holds the address of the following node, or
	''' zero at the end, and the two 16-character fields hold the address and mask text.
	''' </summary>
	Public Structure IP_ADDR_STRING
		Dim Next_Renamed As Integer
		<VBFixedString(16),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> Public IpAddress() As Char
		<VBFixedString(16),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> Public IpMask() As Char
		Dim Context As Integer
	End Structure
	
	Public Structure FIXED_INFO
		<VBFixedString(MAX_HOSTNAME_LEN),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_HOSTNAME_LEN)> Public HostName() As Char
		<VBFixedString(MAX_DOMAIN_NAME_LEN),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_DOMAIN_NAME_LEN)> Public DomainName() As Char
		Dim CurrentDnsServer As Integer
		Dim DnsServerList As IP_ADDR_STRING
		Dim NodeType As Integer
		<VBFixedString(MAX_SCOPE_ID_LEN),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_SCOPE_ID_LEN)> Public ScopeId() As Char
		Dim EnableRouting As Integer
		Dim EnableProxy As Integer
		Dim EnableDns As Integer
	End Structure
	
	Public Structure IP_ADAPTER_INFO
		Dim Next_Renamed As Integer
		Dim ComboIndex As Integer
		<VBFixedString(MAX_ADAPTER_NAME_LENGTH),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_ADAPTER_NAME_LENGTH)> Public AdapterName() As Char
		<VBFixedString(MAX_ADAPTER_DESCRIPTION_LENGTH),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_ADAPTER_DESCRIPTION_LENGTH)> Public Description() As Char
		Dim AddressLength As Integer
		<VBFixedArray(MAX_ADAPTER_ADDRESS_LENGTH - 1),System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=MAX_ADAPTER_ADDRESS_LENGTH)> Public Address() As Byte
		Dim Index As Integer
		Dim Type As Integer
		Dim DhcpEnabled As Integer
		Dim CurrentIpAddress As Integer
		Dim IpAddressList As IP_ADDR_STRING
		Dim GatewayList As IP_ADDR_STRING
		Dim DhcpServer As IP_ADDR_STRING
		Dim HaveWins As Byte
		Dim PrimaryWinsServer As IP_ADDR_STRING
		Dim SecondaryWinsServer As IP_ADDR_STRING
		Dim LeaseObtained As Integer
		Dim LeaseExpires As Integer
		
		''' <summary>
		''' Sizes Address to MAX_ADAPTER_ADDRESS_LENGTH elements, indices 0 to 7, to match the
		''' SizeConst of 8 in its marshalling attribute.
		''' </summary>
		Public Sub Initialize()
			ReDim Address(MAX_ADAPTER_ADDRESS_LENGTH - 1)
		End Sub
		
	End Structure
	
	''' <summary>
	''' Copies Length bytes with no size check, so Length must not exceed either the source or the
	''' destination. Each structure and source form has its own overload, so that the structure is
	''' passed by reference and a pointer held in an Integer is passed as that address.
	''' </summary>
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As FIXED_INFO, ByRef Source As Byte, ByVal Length As Long)
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IP_ADDR_STRING, ByVal Source As Integer, ByVal Length As Long)
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IP_ADDR_STRING, ByRef Source As IP_ADDR_STRING, ByVal Length As Long)
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IP_ADAPTER_INFO, ByVal Source() As Byte, ByVal Length As Long)
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IP_ADAPTER_INFO, ByRef Source As IP_ADAPTER_INFO, ByVal Length As Long)
	Public Declare Sub CopyMemory Lib "kernel32" Alias "RtlMoveMemory" (ByRef Destination As IP_ADAPTER_INFO, ByVal Source As Integer, ByVal Length As Long)

    Public Sub Main_Renamed()
        Dim Adapter, OutBufLen As Integer
        Dim AdapterInfo() As Byte
        Dim Info As IP_ADAPTER_INFO
        Dim FixedInfo As FIXED_INFO
        Dim i, Size As Integer
        Dim NumInt As Short
        Dim sVBuffer() As Byte
        Dim nextptr As Integer
        Dim FIPtr As Object
        Dim AddrStr As String
        Dim DateLObtained As Date
        Dim Type_Renamed As String
        Dim IpAddr As IP_ADDR_STRING
        Dim CurrInfo As IP_ADAPTER_INFO

        Info = New IP_ADAPTER_INFO
        i = 0

        FIPtr = Nothing

        ' First call, with no buffer and a size of 0; the needed byte count comes back in i.
        Size = GetNetworkParams(FIPtr, i)

        Select Case Size
            Case 0, ERROR_BUFFER_OVERFLOW
                ' Indices 0 to i - 1 give exactly the i bytes that were reported.
                ReDim sVBuffer((i - 1))
                Size = 0

                Size = GetNetworkParams(sVBuffer, i)

                If Size = 0 Then
                    ' Passing sVBuffer(0) by reference hands over the address of the start of the
                    ' buffer.
                    CopyMemory(FixedInfo, sVBuffer(0), System.Runtime.InteropServices.Marshal.SizeOf(FixedInfo))

                    ' The first DNS server is already inline in FixedInfo, so the walk starts at
                    ' its Next_Renamed. Each step copies one node from the address in nextptr and
                    ' then reads that node's link, stopping at zero.
                    nextptr = FixedInfo.DnsServerList.Next_Renamed
                    Do While nextptr
                        CopyMemory(IpAddr, nextptr, Len(IpAddr))
                        nextptr = IpAddr.Next_Renamed
                    Loop

                    Select Case FixedInfo.NodeType
                        Case 1
                        Case 2
                        Case 4
                        Case 8
                    End Select
                    If FixedInfo.EnableRouting Then
                    End If
                    If FixedInfo.EnableProxy Then
                    End If
                    If FixedInfo.EnableDns Then
                    End If
                Else
                    'Error
                    Exit Select
                End If

                ' Same two-call sizing as above, now for the adapter list, with the needed length
                ' returned in OutBufLen.
                OutBufLen = 0

                Size = GetAdaptersInfo(AdapterInfo, OutBufLen)
                Select Case Size
                    Case 0, ERROR_BUFFER_OVERFLOW
                        ReDim AdapterInfo(OutBufLen - 1)
                        Size = GetAdaptersInfo(AdapterInfo, OutBufLen)
                        If Size = 0 Then
                            ' The first adapter is copied from the start of the buffer. Adapter
                            ' keeps that node's Next_Renamed address, and a zero there ends the Do
                            ' ... Loop While after one pass.
                            CopyMemory(Info, AdapterInfo, System.Runtime.InteropServices.Marshal.SizeOf(Info))
                            Adapter = Info.Next_Renamed
                            Do
                                CopyMemory(CurrInfo, Info, System.Runtime.InteropServices.Marshal.SizeOf(CurrInfo))
                                Select Case CurrInfo.Type
                                    Case MIB_IF_TYPE_ETHERNET
                                        Type_Renamed = "Ethernt Adapter"
                                    Case MIB_IF_TYPE_TOKENRING
                                        Type_Renamed = "Token ring Adapter"
                                    Case MIB_IF_TYPE_FDDI
                                        Type_Renamed = "FDDI adapter "
                                    Case MIB_IF_TYPE_PPP
                                        Type_Renamed = " PPP adapter"
                                    Case MIB_IF_TYPE_LOOPBACK
                                        Type_Renamed = "  Loopback adapter"
                                    Case MIB_IF_TYPE_SLIP
                                        Type_Renamed = "Slip adapter "
                                End Select

                                AddrStr = ""
                                ' Builds the hardware address text by joining the first
                                ' AddressLength bytes in hex with '-'. Hex does not pad, so bytes
                                ' 0, 26 and 255 give "0-1A-FF".
                                For NumInt = 0 To CurrInfo.AddressLength - 1
                                    AddrStr = AddrStr & Hex(CurrInfo.Address(NumInt))
                                    If NumInt < CurrInfo.AddressLength - 1 Then AddrStr = AddrStr & "-"
                                Next

                                If CurrInfo.DhcpEnabled Then
                                End If

                                ' Get all IP addresses on the adapter
                                nextptr = (CurrInfo.IpAddressList.Next_Renamed)
                                ' The loop runs only when the inline first entry links onward, so
                                ' a single address is never copied here. Each pass copies the
                                ' current node into IpAddr, and when it links on, the next node
                                ' overwrites CurrInfo.IpAddressList for the following pass.
                                Do While nextptr
                                    CopyMemory(IpAddr, CurrInfo.IpAddressList, Len(IpAddr))
                                    nextptr = (IpAddr.Next_Renamed)
                                    If nextptr Then CopyMemory(CurrInfo.IpAddressList, nextptr, _
                                       Len(CurrInfo.IpAddressList))
                                Loop

                                ' Get all gateways on the adapter
                                nextptr = (CurrInfo.GatewayList.Next_Renamed)
                                ' Same traversal for the gateway chain, advancing through
                                ' CurrInfo.GatewayList.
                                Do While nextptr
                                    CopyMemory(IpAddr, CurrInfo.GatewayList, Len(IpAddr))
                                    nextptr = (IpAddr.Next_Renamed)
                                    If nextptr Then CopyMemory(CurrInfo.GatewayList, nextptr, _
                                       Len(CurrInfo.GatewayList))
                                Loop

                                ' Lease times are counts of seconds since the Unix epoch, turned
                                ' into a Date by adding them as seconds. Both results go into
                                ' DateLObtained, with the expiry written last.
                                DateLObtained = DateAdd(Microsoft.VisualBasic.DateInterval.Second, CurrInfo.LeaseObtained, #1/1/1970#)
                                DateLObtained = DateAdd(Microsoft.VisualBasic.DateInterval.Second, CurrInfo.LeaseExpires, #1/1/1970#)

                                ' Follows the link to the next adapter and copies it over Info
                                ' only when the address is non-zero; Loop While then ends the walk
                                ' at zero.
                                Adapter = CurrInfo.Next_Renamed
                                If Adapter Then CopyMemory(Info, Adapter, System.Runtime.InteropServices.Marshal.SizeOf(Info))

                            Loop While Adapter
                        End If
                End Select
        End Select
    End Sub
End Module
