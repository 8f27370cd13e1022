' Stand-in for the IP Helper functions of iphlpapi.dll that the program calls. They report this
' machine's network interfaces (loopback left out, as Windows does) in Windows' layouts. Next
' pointers point into the caller's buffer, which stays pinned so that they can be followed.
Imports System.Net
Imports System.Net.NetworkInformation
Imports System.Net.Sockets
Imports System.Runtime.InteropServices

Namespace Stubs
    Public Module Iphlpapi
        Private Const ERROR_BUFFER_OVERFLOW As Integer = 111
        Private Const ERROR_INSUFFICIENT_BUFFER As Integer = 122
        Private Const ERROR_NO_DATA As Integer = 232

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Private Structure IP_ADDR_STRING
            Public [Next] As IntPtr
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public IpAddress As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=16)> Public IpMask As String
            Public Context As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Private Structure FIXED_INFO
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> Public HostName As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> Public DomainName As String
            Public CurrentDnsServer As IntPtr
            Public DnsServerList As IP_ADDR_STRING
            Public NodeType As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public ScopeId As String
            Public EnableRouting As Integer
            Public EnableProxy As Integer
            Public EnableDns As Integer
        End Structure

        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi)>
        Private Structure IP_ADAPTER_INFO
            Public [Next] As IntPtr
            Public ComboIndex As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)> Public AdapterName As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=132)> Public Description As String
            Public AddressLength As Integer
            <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> Public Address As Byte()
            Public Index As Integer
            Public Type As Integer
            Public DhcpEnabled As Integer
            Public CurrentIpAddress As IntPtr
            Public IpAddressList As IP_ADDR_STRING
            Public GatewayList As IP_ADDR_STRING
            Public DhcpServer As IP_ADDR_STRING
            Public HaveWins As Integer
            Public PrimaryWinsServer As IP_ADDR_STRING
            Public SecondaryWinsServer As IP_ADDR_STRING
            Public LeaseObtained As Long
            Public LeaseExpires As Long
        End Structure

        ' IP_ADAPTER_INDEX_MAP: an index and a name of 128 wide characters.
        Private Const IndexMapSize As Integer = 4 + 256

        Private ReadOnly pinned As New List(Of GCHandle)

        ' The interfaces Windows would report: all but loopback.
        Friend Function Adapters() As List(Of NetworkInterface)
            Dim list As New List(Of NetworkInterface)
            For Each nic As NetworkInterface In NetworkInterface.GetAllNetworkInterfaces()
                If nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback Then list.Add(nic)
            Next
            Return list
        End Function

        Public Function GetInterfaceInfo(ByVal PIfTableBuffer() As Byte, ByRef size As Integer) As Integer
            Dim nics As List(Of NetworkInterface) = Adapters()
            Dim needed As Integer = 4 + nics.Count * IndexMapSize
            If PIfTableBuffer Is Nothing OrElse size < needed OrElse PIfTableBuffer.Length < needed Then
                size = needed
                Return ERROR_INSUFFICIENT_BUFFER
            End If
            Array.Clear(PIfTableBuffer, 0, needed)
            BitConverter.GetBytes(nics.Count).CopyTo(PIfTableBuffer, 0)
            For i As Integer = 0 To nics.Count - 1
                Dim at As Integer = 4 + i * IndexMapSize
                BitConverter.GetBytes(InterfaceIndex(nics(i), i)).CopyTo(PIfTableBuffer, at)
                Dim name As Byte() = Text.Encoding.Unicode.GetBytes("\DEVICE\TCPIP_" & nics(i).Id)
                Array.Copy(name, 0, PIfTableBuffer, at + 4, Math.Min(name.Length, 254))
            Next
            Return 0
        End Function

        Public Function GetNetworkParams(ByVal PFixedInfoBuffer() As Byte, ByRef size As Integer) As Integer
            Dim servers As New List(Of String)
            For Each nic As NetworkInterface In Adapters()
                For Each address As IPAddress In nic.GetIPProperties().DnsAddresses
                    If address.AddressFamily = AddressFamily.InterNetwork AndAlso Not servers.Contains(address.ToString()) Then servers.Add(address.ToString())
                Next
            Next
            Dim infoSize As Integer = Marshal.SizeOf(GetType(FIXED_INFO))
            Dim addrSize As Integer = Marshal.SizeOf(GetType(IP_ADDR_STRING))
            Dim needed As Integer = infoSize + Math.Max(servers.Count - 1, 0) * addrSize
            If PFixedInfoBuffer Is Nothing OrElse size < needed OrElse PFixedInfoBuffer.Length < needed Then
                size = needed
                Return ERROR_BUFFER_OVERFLOW
            End If
            Dim base As IntPtr = Pin(PFixedInfoBuffer)
            ' The host name, domain name and DNS servers come from this machine, but the other
            ' fields are fixed in this stub: node type 1, DNS enabled, routing and proxy off, no
            ' scope ID and no current DNS server. Windows reports the machine's own NetBIOS and
            ' routing settings there.
            Dim info As New FIXED_INFO With {
                .HostName = Dns.GetHostName(),
                .DomainName = IPGlobalProperties.GetIPGlobalProperties().DomainName,
                .ScopeId = "",
                .NodeType = 1,
                .EnableDns = 1,
                .DnsServerList = AddressList(servers, base + infoSize, addrSize, "")}
            Marshal.StructureToPtr(info, base, False)
            Return 0
        End Function

        Public Function GetAdaptersInfo(ByVal PAdapterInfoBuffer() As Byte, ByRef size As Integer) As Integer
            Dim nics As List(Of NetworkInterface) = Adapters()
            Dim addresses As New List(Of List(Of String))
            Dim masks As New List(Of List(Of String))
            Dim gateways As New List(Of List(Of String))
            Dim extra As Integer = 0
            For Each nic As NetworkInterface In nics
                Dim ips As New List(Of String), nicMasks As New List(Of String), nicGateways As New List(Of String)
                Dim properties As IPInterfaceProperties = nic.GetIPProperties()
                For Each unicast As UnicastIPAddressInformation In properties.UnicastAddresses
                    If unicast.Address.AddressFamily = AddressFamily.InterNetwork Then
                        ips.Add(unicast.Address.ToString())
                        nicMasks.Add(unicast.IPv4Mask.ToString())
                    End If
                Next
                For Each gateway As GatewayIPAddressInformation In properties.GatewayAddresses
                    If gateway.Address.AddressFamily = AddressFamily.InterNetwork Then nicGateways.Add(gateway.Address.ToString())
                Next
                extra += Math.Max(ips.Count - 1, 0) + Math.Max(nicGateways.Count - 1, 0)
                addresses.Add(ips)
                masks.Add(nicMasks)
                gateways.Add(nicGateways)
            Next
            Dim adapterSize As Integer = Marshal.SizeOf(GetType(IP_ADAPTER_INFO))
            Dim addrSize As Integer = Marshal.SizeOf(GetType(IP_ADDR_STRING))
            Dim needed As Integer = nics.Count * adapterSize + extra * addrSize
            If nics.Count = 0 Then Return ERROR_NO_DATA
            If PAdapterInfoBuffer Is Nothing OrElse size < needed OrElse PAdapterInfoBuffer.Length < needed Then
                size = needed
                Return ERROR_BUFFER_OVERFLOW
            End If
            Dim base As IntPtr = Pin(PAdapterInfoBuffer)
            Dim listAt As IntPtr = base + nics.Count * adapterSize
            For i As Integer = 0 To nics.Count - 1
                Dim mac As Byte() = nics(i).GetPhysicalAddress().GetAddressBytes()
                Dim address(7) As Byte
                Array.Copy(mac, address, Math.Min(mac.Length, 8))
                ' In this stub the DHCP server and both WINS servers are always empty lists, and
                ' HaveWins and both lease times stay 0. Windows fills these from the adapter's
                ' DHCP lease and WINS settings.
                Dim info As New IP_ADAPTER_INFO With {
                    .ComboIndex = InterfaceIndex(nics(i), i),
                    .Index = InterfaceIndex(nics(i), i),
                    .AdapterName = nics(i).Id,
                    .Description = nics(i).Description,
                    .AddressLength = Math.Min(mac.Length, 8),
                    .Address = address,
                    .Type = CInt(nics(i).NetworkInterfaceType),
                    .DhcpEnabled = If(DhcpEnabled(nics(i)), 1, 0),
                    .IpAddressList = AddressList(addresses(i), listAt, addrSize, "0.0.0.0", masks(i)),
                    .DhcpServer = AddressList(New List(Of String), listAt, addrSize, ""),
                    .PrimaryWinsServer = AddressList(New List(Of String), listAt, addrSize, ""),
                    .SecondaryWinsServer = AddressList(New List(Of String), listAt, addrSize, "")}
                listAt += Math.Max(addresses(i).Count - 1, 0) * addrSize
                info.GatewayList = AddressList(gateways(i), listAt, addrSize, "")
                listAt += Math.Max(gateways(i).Count - 1, 0) * addrSize
                If i < nics.Count - 1 Then info.Next = base + (i + 1) * adapterSize
                Marshal.StructureToPtr(info, base + i * adapterSize, False)
            Next
            Return 0
        End Function

        ' Returns the list's first entry and writes the others, chained by Next, from at onwards.
        Private Function AddressList(ByVal list As List(Of String), ByVal at As IntPtr, ByVal addrSize As Integer, ByVal empty As String, Optional ByVal masks As List(Of String) = Nothing) As IP_ADDR_STRING
            Dim first As New IP_ADDR_STRING With {.IpAddress = empty, .IpMask = empty}
            For i As Integer = list.Count - 1 To 0 Step -1
                Dim entry As New IP_ADDR_STRING With {.IpAddress = list(i), .IpMask = If(masks Is Nothing, "", masks(i))}
                If i < list.Count - 1 Then entry.Next = at + i * addrSize
                If i = 0 Then
                    first = entry
                Else
                    Marshal.StructureToPtr(entry, at + (i - 1) * addrSize, False)
                End If
            Next
            Return first
        End Function

        Private Function Pin(ByVal buffer As Byte()) As IntPtr
            Dim handle As GCHandle = GCHandle.Alloc(buffer, GCHandleType.Pinned)
            pinned.Add(handle)
            Return handle.AddrOfPinnedObject()
        End Function

        Private Function InterfaceIndex(ByVal nic As NetworkInterface, ByVal position As Integer) As Integer
            Try
                Return nic.GetIPProperties().GetIPv4Properties().Index
            Catch ex As Exception
                Return position + 1
            End Try
        End Function

        Private Function DhcpEnabled(ByVal nic As NetworkInterface) As Boolean
            Try
                Return nic.GetIPProperties().GetIPv4Properties().IsDhcpEnabled
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Module
End Namespace
