Imports System.Runtime.InteropServices

Public Class TargetsTests
    ''' <summary>
    ''' The C library's dup saves descriptor 1 for later restoring.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' dup2 points descriptor 1 at another file. A child process inherits descriptor 1, so this
    ''' reaches output that Console.SetOut cannot capture.
    ''' </summary>
    <DllImport("libc")>
    Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function

    Private Function Rows() As String()
        ' Joins column 0 (the drive), column 1 (its label) and column 3 (the target name). An
        ' empty name leaves a trailing space, as in "D:\ Data1 ".
        Return Main().targetsListView.Items.Cast(Of ListViewItem).Select(Function(row) row.Text & " " & row.SubItems(1).Text & " " & row.SubItems(3).Text).ToArray()
    End Function

    Private Sub ClickDrive(ByVal letter As String)
        ' Picks the row whose drive text starts with the letter; First throws if there is none.
        Main().targetsListView.FocusedItem = Main().targetsListView.Items.Cast(Of ListViewItem).First(Function(row) row.Text.StartsWith(letter))
        Raise(Main().targetsListView, "Click", EventArgs.Empty)
    End Sub

    Private Sub PickHost(ByVal host As String)
        Main().hostDropDown.SelectedItem = host
        ' The choice is acted on only when DropDownClosed is raised; setting SelectedItem alone is
        ' not enough.
        Raise(Main().hostDropDown, "DropDownClosed", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub Targets_tab_lists_the_drives_but_the_system_ones()
        Reset(targets:={"backup=BLOCKDEV@E"}, initiators:={"alpha=:BLOCKDEV@E", "beta=:"})
        ShowTab("Targets")

        ' Only D and E are listed. C, the drive that holds Common Files here, is left out.
        Assert.Equal({"D:\ Data1 ", "E:\ Data2 backup"}, Rows())
        Dim disk As New DriveInfo(Kernel32DriveFolder("D"))
        Assert.InRange(CDbl(Main().targetsListView.Items(0).SubItems(2).Text.Replace(" GB", "")), disk.TotalSize / 2 ^ 30 - 0.1, disk.TotalSize / 2 ^ 30 + 0.1)
        Assert.Equal({"None", "alpha", "beta"}, Main().hostDropDown.Items.Cast(Of String))

        ' The drive of the Common Files folder is left out too.
        Dim windows As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion", True)
        ' With Common Files moved to D, D is dropped as well.
        windows.SetValue("CommonFilesDir", "D:\Program Files\Common Files")
        Try
            ShowTab("Targets")
            Assert.Equal({"E:\ Data2 backup"}, Rows())
        Finally
            ' Restored in Finally, so later tests see both D and E even if the assertion fails.
            windows.SetValue("CommonFilesDir", "C:\Program Files\Common Files")
        End Try
    End Sub

    <Fact>
    Public Sub Selecting_a_drive_enables_its_button_and_shows_the_host_with_access()
        Reset(targets:={"backup=BLOCKDEV@E"}, initiators:={"alpha=:", "beta=:BLOCKDEV@E"})
        ShowTab("Targets")

        ClickDrive("D")
        ' D has no target yet, so only Add is enabled and no host is shown.
        Assert.True(Main().targetAddButton.Enabled)
        Assert.False(Main().targetRemoveButton.Enabled)
        Assert.Equal("None", Main().hostDropDown.Text)

        ClickDrive("E")
        Assert.False(Main().targetAddButton.Enabled)
        Assert.True(Main().targetRemoveButton.Enabled)
        ' E is the target "backup", and beta's line lists BLOCKDEV@E.
        Assert.Equal("beta", Main().hostDropDown.Text)

        Main().targetsListView.FocusedItem = Main().targetsListView.Items(0)
        ' Enter on a focused row selects it as a click does.
        Raise(Main().targetsListView, "KeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.True(Main().targetAddButton.Enabled)
        Main().targetsListView.FocusedItem = Main().targetsListView.Items(1)
        Raise(Main().targetsListView, "KeyUp", New KeyEventArgs(Keys.Down))
        Assert.True(Main().targetRemoveButton.Enabled)

        ' A target that no host may reach.
        WriteLines("initiators.conf", "alpha=:", "beta=:")
        ' No rebuild happens: clicking E reads initiators.conf again, and no host now lists E.
        ClickDrive("E")
        Assert.Equal("None", Main().hostDropDown.Text)

        ' A blank line in targets.conf: the list is built, and initiators.conf can be read after it.
        Reset(targets:={"data=BLOCKDEV@D", ""}, initiators:={"alpha=:BLOCKDEV@D"})
        ShowTab("Targets")
        ClickDrive("D")
        ' The blank line must not stop initiators.conf from being read for D.
        Assert.Equal("alpha", Main().hostDropDown.Text)
    End Sub

    <Fact>
    Public Sub Add_target_formats_the_drive_after_the_warning()
        Reset(targets:={"backup=BLOCKDEV@E"})
        ' D is hidden already.
        Registry.CurrentUser.OpenSubKey(ExplorerPolicies, True).SetValue("NoDrives", 8)
        Module1.ServiceStart("", ServiceName)
        File.WriteAllText(Path.Combine(Kernel32DriveFolder("D"), "old.txt"), "old data")
        ShowTab("Targets")

        ClickDrive("D")
        Main().targetAddButton.PerformClick()
        Assert.True(Forms.ADDTARGET.Visible)
        Forms.ADDTARGET.targetNameText.Text = "data"
        ' Enter on the name accepts it as OK does and opens the warning.
        Raise(Forms.ADDTARGET.targetNameText, "KeyPress", New KeyPressEventArgs(ChrW(13)))
        Assert.True(Forms.Warning.Visible)
        Assert.Contains("D:\", Forms.Warning.warning_message.Text)
        Forms.Warning.OKButton.PerformClick()

        ' The format empties the folder mapped to D.
        Assert.Empty(Directory.GetFileSystemEntries(Kernel32DriveFolder("D")))
        Assert.Equal({"backup=BLOCKDEV@E", "data=BLOCKDEV@D"}, File.ReadAllLines(ConfFile("targets.conf")))
        ' D's bit was set already, so the mask stays 8.
        Assert.Equal(8, NoDrives())
        ' The service is still running after the target is added.
        Assert.Equal("Running", Module1.ServiceStatus("", ServiceName))
        Assert.Equal({"D:\ Data1 data", "E:\ Data2 backup"}, Rows())
        Assert.False(Forms.Warning.Visible)
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Add_target_refuses_invalid_and_used_names_and_the_warning_can_be_cancelled()
        Reset(targets:={"backup=BLOCKDEV@E"})
        File.WriteAllText(Path.Combine(Kernel32DriveFolder("D"), "old.txt"), "old data")
        ShowTab("Targets")
        ClickDrive("D")
        Main().targetAddButton.PerformClick()
        For Each name As String In {"", "Data", "data_1", "seventeen-chars-x", "backup"}
            Forms.ADDTARGET.targetNameText.Text = name
            ' The name rules and the duplicate check match those for hosts. A refused name must
            ' not reach the warning.
            Assert.Equal({If(name = "backup", "Duplicate Name", "Invalid Name")}, Answering(Sub() Forms.ADDTARGET.OKButton.PerformClick()))
            Assert.False(Forms.Warning.Visible)
        Next

        Forms.ADDTARGET.targetNameText.Text = "data"
        Forms.ADDTARGET.OKButton.PerformClick()
        Forms.Warning.CancelButton_Renamed.PerformClick()

        Assert.True(File.Exists(Path.Combine(Kernel32DriveFolder("D"), "old.txt")))
        Assert.Equal({"backup=BLOCKDEV@E"}, File.ReadAllLines(ConfFile("targets.conf")))
        ' Reset deleted NoDrives, and cancelling writes nothing.
        Assert.Null(NoDrives())
        Assert.True(Main().Enabled)
    End Sub

    <Fact>
    Public Sub Remove_target_takes_the_access_and_the_target_away()
        Reset(targets:={"backup=BLOCKDEV@E"}, initiators:={"alpha=:BLOCKDEV@E"})
        ' 16 is E's bit in the NoDrives mask.
        Registry.CurrentUser.OpenSubKey(ExplorerPolicies, True).SetValue("NoDrives", 16)
        Module1.ServiceStart("", ServiceName)
        ShowTab("Targets")

        ClickDrive("E")
        Main().targetRemoveButton.PerformClick()
        Assert.Equal("Remove Target", Forms.removewarning.Text)
        Forms.removewarning.CancelButton_Renamed.PerformClick()
        Assert.Equal({"backup=BLOCKDEV@E"}, File.ReadAllLines(ConfFile("targets.conf")))

        ClickDrive("E")
        Main().targetRemoveButton.PerformClick()
        Forms.removewarning.OKButton.PerformClick()

        Assert.Empty(File.ReadAllLines(ConfFile("targets.conf")))
        ' The access to the removed target is also dropped from alpha's line.
        Assert.Equal({"alpha=:"}, File.ReadAllLines(ConfFile("initiators.conf")))
        ' Removing E's target clears its bit: 16 becomes 0.
        Assert.Equal(0, NoDrives())
        Assert.Equal("Running", Module1.ServiceStatus("", ServiceName))
        ' Both drives stay listed, with their target names now empty.
        Assert.Equal({"D:\ Data1 ", "E:\ Data2 "}, Rows())
    End Sub

    <Fact>
    Public Sub Picking_the_host_with_access()
        Reset(targets:={"backup=BLOCKDEV@E"}, initiators:={"alpha=:", "beta=:"})
        ShowTab("Targets")
        ClickDrive("E")

        ' No host had access yet, so no warning is asked before the file changes.
        PickHost("alpha")
        Assert.Equal({"alpha=:BLOCKDEV@E", "beta=:"}, File.ReadAllLines(ConfFile("initiators.conf")))

        ' Moving access from alpha to beta asks first. Both Cancel and closing the warning put
        ' alpha back in the drop-down and leave the file unchanged.
        For Each answer As String In {"Cancel", "Close"}
            ClickDrive("E")
            PickHost("beta")
            Assert.True(Forms.accesscontrolwarning.Visible)
            If answer = "Cancel" Then Forms.accesscontrolwarning.CancelButton_Renamed.PerformClick() Else Forms.accesscontrolwarning.Close()
            Assert.Equal("alpha", Main().hostDropDown.Text)
            Assert.Equal({"alpha=:BLOCKDEV@E", "beta=:"}, File.ReadAllLines(ConfFile("initiators.conf")))
        Next

        ClickDrive("E")
        PickHost("beta")
        Forms.accesscontrolwarning.OKButton.PerformClick()
        ' OK moves the target from alpha's line to beta's.
        Assert.Equal({"alpha=:", "beta=:BLOCKDEV@E"}, File.ReadAllLines(ConfFile("initiators.conf")))

        ClickDrive("E")
        PickHost("beta")
        ' Picking the host that already has access asks nothing and writes nothing.
        Assert.False(Forms.accesscontrolwarning.Visible)
        Assert.Equal({"alpha=:", "beta=:BLOCKDEV@E"}, File.ReadAllLines(ConfFile("initiators.conf")))
        Assert.True(Main().Enabled)

        ClickDrive("E")
        PickHost("None")
        Forms.accesscontrolwarning.OKButton.PerformClick()
        Assert.Equal({"alpha=:", "beta=:"}, File.ReadAllLines(ConfFile("initiators.conf")))
        ' Choosing "None" with OK clears every host's access to E, and the label shows None.
        Assert.Equal("None", Main().currentlyassignedhost.Text)
    End Sub

    <Fact>
    Public Sub Disk_Management_runs_its_console_through_cmd()
        Reset()
        ShowTab("Targets")
        ' The command interpreter is another process: its standard output goes to a file here.
        Dim output As String = Path.GetTempFileName()
        ' The saved copy of descriptor 1 lets output be restored in Finally.
        Dim standard As Integer = dup(1)
        Using file As New FileStream(output, FileMode.Open)
            ' The handle value is passed as the descriptor. The stream can be disposed at once,
            ' because descriptor 1 now holds its own duplicate of the open file.
            dup2(CInt(file.SafeFileHandle.DangerousGetHandle()), 1)
        End Using
        Try
            Main().Diskmanagement.PerformClick()
            Dim waited As Stopwatch = Stopwatch.StartNew()
            ' The command interpreter runs on its own, so the file is polled for up to 30 seconds
            ' until something is written.
            While New FileInfo(output).Length = 0 AndAlso waited.Elapsed.TotalSeconds < 30
                Threading.Thread.Sleep(100)
            End While
        Finally
            dup2(standard, 1)
        End Try

        Assert.Equal("cmd.exe /cdiskmgmt.msc", File.ReadAllText(output).Trim())
    End Sub

    <Fact>
    Public Sub Refresh_rebuilds_the_list()
        Reset()
        ShowTab("Targets")
        ' Written after the tab was built, so only the refresh can show the new name.
        WriteLines("targets.conf", "data=BLOCKDEV@D")

        Main().refresh_general.PerformClick()

        Assert.Equal({"D:\ Data1 data", "E:\ Data2 "}, Rows())
    End Sub

    <Fact>
    Public Sub A_click_on_a_row_after_a_rebuild_shows_that_row()
        Reset(targets:={"backup=BLOCKDEV@E"}, initiators:={"alpha=:", "beta=:BLOCKDEV@E"})
        ShowTab("Targets")
        Main().refresh_general.PerformClick()

        ' Row 1 (E) is the last row. Its Bounds give a point inside it (X+5, its middle) and one
        ' 20 pixels below every row.
        Dim row As Drawing.Rectangle = Main().targetsListView.Items(1).Bounds
        ' A press below the rows, with none focused, leaves both buttons off.
        For Each press As String In {"MouseDown", "MouseUp"}
            Raise(Main().targetsListView, press, New MouseEventArgs(MouseButtons.Left, 1, row.X + 5, row.Bottom + 20, 0))
        Next
        ' With no row focused, a press on empty space must disable both Add and Remove.
        Assert.False(Main().targetAddButton.Enabled Or Main().targetRemoveButton.Enabled)
        ' Mono raises MouseDown with no row focused yet.
        Raise(Main().targetsListView, "MouseDown", New MouseEventArgs(MouseButtons.Left, 1, row.X + 5, row.Y + row.Height \ 2, 0))

        Assert.False(Main().targetAddButton.Enabled)
        ' The row is found from the press position: E has a target, so Remove is enabled and beta
        ' is shown.
        Assert.True(Main().targetRemoveButton.Enabled)
        Assert.Equal("beta", Main().hostDropDown.Text)
    End Sub
End Class
