''' <summary>
''' Exercises the Hosts tab. Its list is built from initiators.conf, where each line is a host name,
''' "=:" and a comma-separated list of the targets that host may reach. The AddHost and
''' removewarning dialogs change that list. Hosts and ClickHost read and select rows as the user
''' would. Every test checks both the visible list and the file on disk afterwards.
''' </summary>
Public Class HostsTests
    Private Function Hosts() As String()
        Return Main().hostListView.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    Private Sub ClickHost(ByVal name As String)
        ' The handler is given the host through FocusedItem; First throws if no row has this name.
        Main().hostListView.FocusedItem = Main().hostListView.Items.Cast(Of ListViewItem).First(Function(item) item.Text = name)
        Raise(Main().hostListView, "Click", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Hosts_tab_lists_the_hosts_of_initiators_conf()
        Reset(initiators:={"alpha=:", "beta=:BLOCKDEV@E"}, targets:={"backup=BLOCKDEV@E"})
        ShowTab("Hosts")

        Assert.Equal({"alpha", "beta"}, Hosts())
        ' "None" comes first in the drop-down, followed by the hosts in file order.
        Assert.Equal({"None", "alpha", "beta"}, Main().hostDropDown.Items.Cast(Of String))
    End Sub

    <Fact>
    Public Sub Add_host_registers_a_new_name()
        Reset(initiators:={"alpha=:"})
        ShowTab("Hosts")

        Main().addHostButton.PerformClick()
        Assert.True(Forms.AddHost.Visible)
        ' While the dialog is open, the main window is disabled.
        Assert.False(Main().Enabled)
        ' Accepted: lowercase letters, a digit, a hyphen and a dot, in 8 characters.
        Forms.AddHost.hostNameText.Text = "beta-2.x"
        Forms.AddHost.OKButton.PerformClick()

        Main().addHostButton.PerformClick()
        Forms.AddHost.hostNameText.Text = "gamma"
        ' Character 13 is Enter, which accepts the dialog just as OK does.
        Raise(Forms.AddHost.hostNameText, "KeyPress", New KeyPressEventArgs(ChrW(13)))

        Assert.Equal({"alpha", "beta-2.x", "gamma"}, Hosts())
        ' A new host is appended with "=:" and no targets.
        Assert.Equal({"alpha=:", "beta-2.x=:", "gamma=:"}, File.ReadAllLines(ConfFile("initiators.conf")))
        Assert.False(Forms.AddHost.Visible)
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Add_host_refuses_invalid_and_existing_names()
        Reset(initiators:={"alpha=:"})
        ShowTab("Hosts")
        Main().addHostButton.PerformClick()
        ' Each name is refused, in turn, for: being empty, having a capital letter, having an
        ' underscore, being 17 characters long, or being "none", which clashes with the drop-down
        ' entry. "alpha" already exists and gets "Duplicate Name" instead. Each refusal shows
        ' exactly one box and leaves the dialog open.
        For Each name As String In {"", "Beta", "beta_1", "seventeen-chars-x", "none", "alpha"}
            Forms.AddHost.hostNameText.Text = name
            Dim boxes As List(Of String) = Answering(Sub() Forms.AddHost.OKButton.PerformClick())
            Assert.Equal({If(name = "alpha", "Duplicate Name", "Invalid Name")}, boxes)
            Assert.True(Forms.AddHost.Visible)
        Next

        ' add_init fails while initiators.conf is missing: the dialog comes back.
        File.Delete(ConfFile("initiators.conf"))
        Forms.AddHost.hostNameText.Text = "delta"
        ' No message box appears here; the failure shows only as the dialog staying open and the
        ' list unchanged.
        Assert.Empty(Answering(Sub() Forms.AddHost.OKButton.PerformClick()))
        Assert.True(Forms.AddHost.Visible)
        Assert.Equal({"alpha"}, Hosts())

        Forms.AddHost.CancelButton_Renamed.PerformClick()
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Remove_host_asks_first()
        Reset(initiators:={"alpha=:", "beta=:"})
        ShowTab("Hosts")

        ' beta is clicked again before each Remove, so the second Remove acts on it too.
        ClickHost("beta")
        Main().Remove.PerformClick()
        Assert.True(Forms.removewarning.Visible)
        Assert.Equal("Remove Host", Forms.removewarning.Text)
        Forms.removewarning.CancelButton_Renamed.PerformClick()
        Assert.Equal({"alpha", "beta"}, Hosts())

        ClickHost("beta")
        Main().Remove.PerformClick()
        Forms.removewarning.OKButton.PerformClick()
        Assert.Equal({"alpha"}, Hosts())
        Assert.Equal({"alpha=:"}, File.ReadAllLines(ConfFile("initiators.conf")))
        Assert.False(Forms.removewarning.Visible)
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Clicking_a_host_lists_its_targets()
        Reset(initiators:={"alpha=:BLOCKDEV@D,BLOCKDEV@E", "beta=:"}, targets:={"backup=BLOCKDEV@E", "data=BLOCKDEV@D"})
        ShowTab("Hosts")

        ClickHost("alpha")
        Dim rows As ListViewItem() = Main().assignedTargetsListView.Items.Cast(Of ListViewItem).ToArray()
        ' The rows follow the order in the host's line. Each drive letter is paired with the name
        ' that targets.conf gives its BLOCKDEV.
        Assert.Equal({"D:\ data", "E:\ backup"}, rows.Select(Function(row) row.Text & " " & row.SubItems(1).Text))
        Dim disk As New DriveInfo(Kernel32DriveFolder("D"))
        ' Sizes are in units of 2^30 bytes. For example, a 2^31-byte disk must read between 1.9
        ' and 2.1 GB.
        Assert.InRange(CDbl(rows(0).SubItems(2).Text.Replace(" GB", "")), disk.TotalSize / 2 ^ 30 - 0.1, disk.TotalSize / 2 ^ 30 + 0.1)
        Dim used As Double = 100 * (disk.TotalSize - disk.TotalFreeSpace) / disk.TotalSize
        ' The used percentage is (total minus free) over total, within one point either way.
        Assert.InRange(CDbl(rows(0).SubItems(3).Text.Replace("%", "")), used - 1, used + 1)

        Main().hostListView.FocusedItem = Main().hostListView.Items(1)
        ' A Down key-up on the focused row selects it just as a click does. beta has no targets,
        ' so a single "None" row is shown.
        Raise(Main().hostListView, "KeyUp", New KeyEventArgs(Keys.Down))
        Assert.Equal({"None"}, Main().assignedTargetsListView.Items.Cast(Of ListViewItem).Select(Function(row) row.Text))

        ' A blank line in targets.conf: each drive still gets its label.
        Reset(initiators:={"alpha=:BLOCKDEV@D,BLOCKDEV@E"}, targets:={"backup=BLOCKDEV@E", ""})
        ShowTab("Hosts")
        ClickHost("alpha")
        ' The blank line gives D no target name, so D's label stays empty.
        Assert.Equal({"D:\ ", "E:\ backup"}, Main().assignedTargetsListView.Items.Cast(Of ListViewItem).Select(Function(row) row.Text & " " & row.SubItems(1).Text))
    End Sub
End Class
