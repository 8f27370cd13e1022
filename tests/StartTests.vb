Imports System.Net.NetworkInformation
Imports System.Net.Sockets

Public Class StartTests
    <Fact>
    Public Sub Starts_and_lists_the_adapters()
        ' Reset stops the service, so Off is expected.
        Reset()
        ' Every non-loopback interface appears, with its first IPv4 address or "Network
        ' Unplugged". The rows are sorted ordinally, so the program's list must match in that
        ' exact order.
        Dim expected As List(Of String) = NetworkInterface.GetAllNetworkInterfaces().
            Where(Function(nic) nic.NetworkInterfaceType <> NetworkInterfaceType.Loopback).
            Select(Function(nic) nic.Name & " " & If(nic.GetIPProperties().UnicastAddresses.
                Where(Function(a) a.Address.AddressFamily = AddressFamily.InterNetwork).
                Select(Function(a) a.Address.ToString()).FirstOrDefault(), "Network Unplugged")).
            OrderBy(Function(row) row, StringComparer.Ordinal).ToList()

        ShowTab("General")

        Dim rows As List(Of String) = Main().AdapterListView.Items.Cast(Of ListViewItem).
            Select(Function(item) item.SubItems(1).Text & " " & item.SubItems(2).Text).ToList()
        Assert.Equal(expected, rows)
        Assert.True(Main().offradio.Checked)
    End Sub

    <Fact>
    Public Sub Tabs_switch_their_frames()
        ' Each frame is reached through its GroupBoxArray index, 0 to 6.
        Reset()
        Dim form As MySAN = Main()
        ' General comes last, so it is reached by switching from About, not shown first.
        For Each tab As String In {"Hosts", "Targets", "About", "General"}
            ShowTab(tab)
            Assert.Equal(tab = "General", form.connectionSettingFrame(0).Visible)
            Assert.Equal(tab = "General", form.mysanStatusframe(1).Visible)
            Assert.Equal(tab = "Hosts", form.configuredHostsFrame(2).Visible)
            Assert.Equal(tab = "Hosts", form.assignedTargetsFrame(3).Visible)
            Assert.Equal(tab = "Targets", form.availableTargetsFrame(4).Visible)
            Assert.Equal(tab = "Targets", form.accessControlFrame(5).Visible)
            Assert.Equal(tab = "About", form.aboutframe(6).Visible)
        Next
    End Sub

    <Fact>
    Public Sub Status_reads_on_while_the_service_runs()
        Reset()
        ShowTab("General")
        ' Any plugged adapter will do; its address lets the service's configuration pass.
        Dim address As String = Main().AdapterListView.Items.Cast(Of ListViewItem).
            Select(Function(item) item.SubItems(2).Text).First(Function(text) text <> "Network Unplugged")
        Reset(address, {"backup=BLOCKDEV@E"})

        Module1.ServiceStart("", ServiceName)
        ' The tab is shown again after each change, so the radios are rebuilt from the current
        ' service status.
        ShowTab("General")
        Assert.True(Main().onRadio.Checked)

        Module1.ServiceStop("", ServiceName)
        ShowTab("General")
        Assert.True(Main().offradio.Checked)
    End Sub
End Class
