' Stand-in for mysan.dll, the product's own native library. Its six functions each take one
' string and return 0 on success, non-zero when the request can't be done. They edit the
' configuration files in ConfFilesDir, found in the registry as the program finds it:
' targets.conf holds "<target>=BLOCKDEV@<DRIVE>" lines, initiators.conf "<host>=:<access>" lines
' whose access is a comma-separated list of BLOCKDEV@<DRIVE>.
Namespace Stubs
    Public Module MySanDll
        Private Const Failed As Short = 1
        Private Const Device As String = "BLOCKDEV@"

        ' add_init("<host>") adds the host with no access.
        Public Function add_init(ByVal X As String) As Short
            Return Edit("initiators.conf", X, Function(lines, i) If(i < 0, lines.Append(X & "=:"), Nothing))
        End Function

        ' rm_init("<host>") removes the host.
        Public Function rm_init(ByVal X As String) As Short
            Return Edit("initiators.conf", X, Function(lines, i) If(i < 0, Nothing, lines.Where(Function(line, n) n <> i)))
        End Function

        ' add_target("<target> <drive>") makes the drive a target.
        Public Function add_target(ByVal X As String) As Short
            Dim words As String() = X.Split(" "c)
            If words.Length <> 2 OrElse words(1).Length <> 1 Then Return Failed
            Return Edit("targets.conf", words(0),
                        Function(lines, i) If(i < 0 AndAlso Target(lines, words(1)) < 0, lines.Append(words(0) & "=" & Device & UCase(words(1))), Nothing))
        End Function

        ' rm_target("<target>") removes the target.
        Public Function rm_target(ByVal X As String) As Short
            Return Edit("targets.conf", X, Function(lines, i) If(i < 0, Nothing, lines.Where(Function(line, n) n <> i)))
        End Function

        ' add_access("<host> <drive>") gives the host access to the drive's target.
        Public Function add_access(ByVal X As String) As Short
            Return Access(X, True)
        End Function

        ' rm_access("<host> <drive>") takes the host's access to the drive away.
        Public Function rm_access(ByVal X As String) As Short
            Return Access(X, False)
        End Function

        Private Function Access(ByVal X As String, ByVal grant As Boolean) As Short
            Dim words As String() = X.Split(" "c)
            If words.Length <> 2 OrElse words(1).Length <> 1 Then Return Failed
            Dim drive As String = Device & UCase(words(1))
            Dim targets As String() = ReadLines("targets.conf")
            If targets Is Nothing OrElse Target(targets, words(1)) < 0 Then Return Failed
            Return Edit("initiators.conf", words(0),
                Function(lines, i)
                    If i < 0 Then Return Nothing
                    Dim granted As List(Of String) = lines(i).Substring(lines(i).IndexOf("=:") + 2).Split({","c}, StringSplitOptions.RemoveEmptyEntries).ToList()
                    If granted.Contains(drive) = grant Then Return Nothing
                    If grant Then granted.Add(drive) Else granted.Remove(drive)
                    Dim changed As String() = lines.ToArray()
                    changed(i) = words(0) & "=:" & String.Join(",", granted)
                    Return changed
                End Function)
        End Function

        ' Applies change to the file's lines, given the index of the line named name (or -1);
        ' change returns the new lines, or Nothing to refuse.
        Private Function Edit(ByVal file As String, ByVal name As String, ByVal change As Func(Of String(), Integer, IEnumerable(Of String))) As Short
            Dim lines As String() = ReadLines(file)
            If lines Is Nothing OrElse String.IsNullOrEmpty(name) OrElse name.IndexOfAny({"="c, ":"c, ","c, " "c}) >= 0 Then Return Failed
            Dim index As Integer = Array.FindIndex(lines, Function(line) StrComp(line.Split("="c)(0), name, CompareMethod.Text) = 0)
            Dim changed As IEnumerable(Of String) = change(lines, index)
            If changed Is Nothing Then Return Failed
            IO.File.WriteAllLines(ConfPath(file), changed)
            Return 0
        End Function

        ' The index of the target line of the drive, or -1.
        Private Function Target(ByVal lines As String(), ByVal drive As String) As Integer
            Return Array.FindIndex(lines, Function(line) line.EndsWith("=" & Device & UCase(drive), StringComparison.Ordinal))
        End Function

        Private Function ReadLines(ByVal file As String) As String()
            If Not IO.File.Exists(ConfPath(file)) Then Return Nothing
            Return IO.File.ReadAllLines(ConfPath(file)).Where(Function(line) line <> "").ToArray()
        End Function

        Private Function ConfPath(ByVal file As String) As String
            Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(ConfKey)
                Return Path.Combine(CStr(key.GetValue("ConfFilesDir")), file)
            End Using
        End Function
    End Module
End Namespace
