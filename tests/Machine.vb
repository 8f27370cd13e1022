' Test helpers: the stand-in machine's state, the program's main window (its My.Forms default
' instance, as the program's code uses it), and message boxes answered so that none is left waiting.
Imports Mibenix.My

Friend Module Machine
    Friend Const ServiceName As String = "Mibenix MySAN"

    Friend Function ConfFile(ByVal name As String) As String
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Mibenix Data Systems, Inc.\mysan")
            Return Path.Combine(CStr(key.GetValue("ConfFilesDir")), name)
        End Using
    End Function

    ' The folder that setup maps the drive letter to.
    Friend Function Kernel32DriveFolder(ByVal letter As String) As String
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey("SYSTEM\MountedDevices")
            Return CStr(key.GetValue("\DosDevices\" & letter & ":"))
        End Using
    End Function

    Friend Sub WriteLines(ByVal name As String, ByVal ParamArray lines As String())
        File.WriteAllText(ConfFile(name), String.Concat(lines.Select(Function(line) line & vbCrLf)))
    End Sub

    ' A fresh machine: the installer's configuration files, with the given lines, and the service
    ' stopped.
    Friend Sub Reset(Optional ByVal serverIP As String = "", Optional ByVal targets As String() = Nothing, Optional ByVal initiators As String() = Nothing)
        WriteLines("mysan.conf", "ServerIP=" & serverIP)
        WriteLines("targets.conf", If(targets, {}))
        WriteLines("initiators.conf", If(initiators, {}))
        Module1.ServiceStop("", ServiceName)
        Registry.CurrentUser.CreateSubKey(ExplorerPolicies).DeleteValue("NoDrives", False)
        Forms.MySAN.Enabled = True
    End Sub

    ' Named as the program names it: Mono's registry keeps a key named with a closing backslash
    ' apart from the same key named without it.
    Friend Const ExplorerPolicies As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Policies\Explorer\"

    Friend Function NoDrives() As Object
        Return Registry.CurrentUser.OpenSubKey(ExplorerPolicies).GetValue("NoDrives")
    End Function

    Friend Function Forms() As MyProject.MyForms
        Return MyProject.Forms
    End Function

    ' The main window, shown; its Load runs at the first call.
    Friend Function Main() As MySAN
        Dim form As MySAN = Forms.MySAN
        If Not form.Visible Then form.Show()
        Return form
    End Function

    ' Shows the tab with this caption, as the user picks it; a tab showing already is left and
    ' picked again, so that it is rebuilt.
    Friend Sub ShowTab(ByVal caption As String)
        Dim strip As AxComctlLib.AxTabStrip = Main().mysanTabStrip
        Dim index As Integer = {"General", "Hosts", "Targets", "About"}.ToList().IndexOf(caption)
        If strip.SelectedIndex = index Then strip.SelectedIndex = If(index = 3, 0, 3)
        strip.SelectedIndex = index
    End Sub

    ' Raises a control's event as the user would, through its protected On<event> method.
    Friend Sub Raise(ByVal control As Control, ByVal eventName As String, Optional ByVal args As EventArgs = Nothing)
        control.GetType().GetMethod("On" & eventName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).
            Invoke(control, {If(args, New MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0))})
    End Sub

    ' What the action writes on standard output.
    Friend Function Reported(ByVal action As Action) As String
        Dim output As New StringWriter
        Dim standard As TextWriter = Console.Out
        Console.SetOut(output)
        Try
            action()
        Finally
            Console.SetOut(standard)
        End Try
        Return output.ToString()
    End Function

    ' Runs the action and closes each message box it shows; returns their captions.
    Friend Function Answering(ByVal action As Action) As List(Of String)
        Dim shown As New List(Of String)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each box As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        shown.Add(box.Text)
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return shown
    End Function
End Module
