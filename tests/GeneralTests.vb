''' <summary>
''' Drives the General and About tabs through the Machine helpers: Reset rewrites the configuration
''' files and stops the service, ShowTab rebuilds a tab, and Raise or PerformClick act as the user
''' would. Each test then reads the result back from the adapter list, the On and Off radios, the
''' files on disk, the service status or captured standard output. AddressRow, Checked and ClickRow
''' are the shared steps. Most tests begin with AddressRow, so the adapter list is first built from
''' a mysan.conf whose ServerIP is empty.
''' </summary>
Public Class GeneralTests
    ' The first adapter row with an address, after the General tab was rebuilt from a list with
    ' no adapter checked.
    Private Function AddressRow() As ListViewItem
        Reset()
        ' The second ShowTab finds General already showing, so it leaves the tab and picks it
        ' again. The list is therefore built once more after the window's Load, from the
        ' mysan.conf that Reset wrote.
        ShowTab("General")
        ShowTab("General")
        ' Column 2 holds the adapter's address, or "Network Unplugged" when it has no IPv4
        ' address. First throws when no adapter has an address, so such a machine fails every test
        ' that starts here.
        Return Main().AdapterListView.Items.Cast(Of ListViewItem).First(Function(item) item.SubItems(2).Text <> "Network Unplugged")
    End Function

    ''' <summary>
    ''' Gives the address column of the checked rows, in list order. An empty list means no adapter
    ''' is chosen.
    ''' </summary>
    Private Function Checked() As List(Of String)
        Return Main().AdapterListView.CheckedItems.Cast(Of ListViewItem).Select(Function(item) item.SubItems(2).Text).ToList()
    End Function

    Private Sub ClickRow(ByVal row As ListViewItem)
        ' Raise with no arguments passes a left click at (1,1), so the row reaches the handler as
        ' FocusedItem.
        Main().AdapterListView.FocusedItem = row
        Raise(Main().AdapterListView, "MouseClick")
    End Sub

    <Fact>
    Public Sub Choosing_an_adapter_rewrites_ServerIP_and_keeps_the_other_lines()
        Dim row As ListViewItem = AddressRow()
        Dim address As String = row.SubItems(2).Text
        ' Ticked twice, and clicked: each time from a mysan.conf without an address.
        For Each choose As Action In {Sub() row.Checked = True, Sub() row.Checked = False, Sub() ClickRow(row)}
            ' The file is rewritten before each action, so the expected ServerIP can only come
            ' from that action. The lines around it must keep their place.
            WriteLines("mysan.conf", "Port=3260", "ServerIP=", "LogLevel=1")
            choose()
            ' Even the unticking action must end with exactly this row checked.
            Assert.Equal({address}, Checked())
            Assert.Equal({"Port=3260", "ServerIP=" & address, "LogLevel=1"}, File.ReadAllLines(ConfFile("mysan.conf")))
            Assert.True(Main().SettingButton.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub An_unplugged_adapter_is_refused()
        ' Used only to reset the machine and build the list. The machine may have no unplugged
        ' adapter, and then the test ends without asserting anything.
        AddressRow()
        Dim unplugged As ListViewItem = Main().AdapterListView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(item) item.SubItems(2).Text = "Network Unplugged")
        If unplugged Is Nothing Then Return

        ClickRow(unplugged)
        unplugged.Checked = True

        Assert.Empty(Checked())
        ' Still the single line that Reset wrote: refusing the adapter writes nothing.
        Assert.Equal({"ServerIP="}, File.ReadAllLines(ConfFile("mysan.conf")))
        Assert.False(Main().SettingButton.Enabled)
    End Sub

    <Fact>
    Public Sub Refresh_checks_the_adapter_of_ServerIP()
        Dim address As String = AddressRow().SubItems(2).Text
        Dim rows As Integer = Main().AdapterListView.Items.Count
        ' Built from an empty ServerIP, so nothing may be checked yet.
        Assert.Empty(Checked())

        WriteLines("mysan.conf", "ServerIP=" & address)
        Main().refresh1.PerformClick()

        Assert.Equal({address}, Checked())
        ' The refresh checks the matching row in place; it must not add rows a second time.
        Assert.Equal(rows, Main().AdapterListView.Items.Count)
    End Sub

    <Fact>
    Public Sub On_can_be_chosen_only_with_both_files_a_checked_adapter_and_a_target()
        Dim address As String = AddressRow().SubItems(2).Text
        ' Each pass leaves out one of the four conditions. "adapter" empties ServerIP. "target"
        ' gives a line with no "@drive" part. "initiators.conf" deletes that file. Only the ""
        ' pass, with nothing missing, may enable On.
        For Each missing As String In {"", "adapter", "target", "initiators.conf"}
            Reset(If(missing = "adapter", "", address), If(missing = "target", {"backup=BLOCKDEV"}, {"backup=BLOCKDEV@E"}))
            If missing = "initiators.conf" Then File.Delete(ConfFile(missing))
            ShowTab("General")
            Assert.Equal(missing = "", Main().onRadio.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub On_starts_the_service()
        Dim address As String = AddressRow().SubItems(2).Text
        Reset(address, {"backup=BLOCKDEV@E"})
        ShowTab("General")

        ' No message box may appear on a successful start.
        Assert.Empty(Answering(Sub() Main().onRadio.PerformClick()))

        Assert.Equal("Running", Module1.ServiceStatus("", ServiceName))
        Assert.True(Main().onRadio.Checked)
        Assert.False(Main().offradio.Checked)
    End Sub

    <Fact>
    Public Sub On_is_refused_while_targets_conf_is_not_valid()
        Dim address As String = AddressRow().SubItems(2).Text
        ' The cases are: targets.conf deleted, an empty file, a valid line followed by a blank
        ' one, a line with no "=", and a FILEDEV target. The tab is shown before the file is
        ' spoiled, so the check must happen when On is clicked.
        Dim cases As String()() = {Nothing, New String() {}, New String() {"backup=BLOCKDEV@E", ""}, New String() {"backup=BLOCKDEV@E", "data BLOCKDEV@D"}, New String() {"backup=FILEDEV@E"}}
        For Each targets As String() In cases
            Reset(address, {"backup=BLOCKDEV@E"})
            ShowTab("General")
            If targets Is Nothing Then File.Delete(ConfFile("targets.conf")) Else WriteLines("targets.conf", targets)

            ' Exactly one message box is shown for each refusal.
            Assert.Single(Answering(Sub() Main().onRadio.PerformClick()))

            Assert.Equal("Stopped", Module1.ServiceStatus("", ServiceName))
            Assert.True(Main().offradio.Checked)
            Assert.False(Main().onRadio.Checked)
        Next
    End Sub

    <Fact>
    Public Sub Off_stops_the_service_after_the_question()
        Dim address As String = AddressRow().SubItems(2).Text
        Reset(address, {"backup=BLOCKDEV@E"})
        ' Started before the tab is shown, so the tab opens with On checked.
        Module1.ServiceStart("", ServiceName)
        ShowTab("General")

        ' Both Cancel and closing the dialog must leave the service running and the radios
        ' unchanged.
        For Each answer As String In {"Cancel", "Close"}
            Main().offradio.PerformClick()
            Assert.True(Forms.ServiceNotify.Visible)
            If answer = "Cancel" Then Forms.ServiceNotify.ServiceCancel.PerformClick() Else Forms.ServiceNotify.Close()
            Assert.Equal("Running", Module1.ServiceStatus("", ServiceName))
            Assert.True(Main().onRadio.Checked)
            Assert.False(Main().offradio.Checked)
        Next

        Main().offradio.PerformClick()
        Forms.ServiceNotify.ServiceOk.PerformClick()
        Assert.Equal("Stopped", Module1.ServiceStatus("", ServiceName))
        Assert.True(Main().offradio.Checked)
        Assert.False(Main().onRadio.Checked)
        ' The main window must be enabled again once the dialog has been answered.
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Settings_opens_the_properties_of_the_chosen_connection()
        Dim row As ListViewItem = AddressRow()
        ClickRow(row)

        ' Reported captures Console.Out, where the Settings action is written.
        Dim output As String = Reported(Sub() Main().SettingButton.PerformClick())

        ' Column 1 holds the connection name, which StartTests compares with the interface name.
        Assert.Equal("Shell32 DoIt: P&roperties " & row.SubItems(1).Text, output.Trim())
    End Sub

    <Fact>
    Public Sub About_links_open_their_addresses()
        Reset()
        ShowTab("About")

        Dim output As String = Reported(
            Sub()
                For Each link As Label In {Main().mibenixLinkLabel, Main().SupportLinkLabel, Main().legalLabel}
                    Raise(link, "Click", EventArgs.Empty)
                Next
            End Sub)

        ' Split with RemoveEmptyEntries drops the empty text after the last line feed, so the
        ' three lines must come out in this order.
        Assert.Equal({"ShellExecute: open www.mibenix.example", "ShellExecute: open www.mibenix.example/support",
                      "ShellExecute: open http://www.vendor.example/products/mysan/legalnotice.htm"},
                     output.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries))
    End Sub
End Class
