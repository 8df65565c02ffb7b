' The test program. With no argument it runs the tests through xunit's console runner in this process,
' so that the program under test sees no start argument of the runner's. With an argument it is the
' program's start with that argument: the window opens, its rows are printed, Enter on the up row, the rows again.
Friend Module Host
    Function Main(args As String()) As Integer
        Dim here As String = Path.GetDirectoryName(GetType(Host).Assembly.Location)
        If args.Length = 0 Then
            If Environment.GetEnvironmentVariable("WINPL_TEST_HOME") Is Nothing Then
                ' Mono keeps settings under HOME, and the classes root under MONO_REGISTRY_PATH: the tests run again
                ' with folders of their own for both, off the user's settings and the machine's registry.
                Dim info As New ProcessStartInfo("mono", Chr(34) & GetType(Host).Assembly.Location & Chr(34)) With {.UseShellExecute = False}
                info.EnvironmentVariables("HOME") = NewFolder()
                info.EnvironmentVariables("MONO_REGISTRY_PATH") = NewFolder()
                info.EnvironmentVariables("WINPL_TEST_HOME") = "1"
                Dim p As Process = Process.Start(info)
                p.WaitForExit()
                Return p.ExitCode
            End If
            Return AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(here, "xunit.console.exe"), {GetType(Host).Assembly.Location, "-noshadow"})
        End If
        Dim f As New MainForm
        WithDialogs(Sub() f.Show())
        Console.WriteLine(String.Join("|", Names(f)))
        f.FileListView.Items(0).Selected = True
        Press(f, Keys.Enter)
        Console.WriteLine(String.Join("|", Names(f)))
        f.Close()
        Return 0
    End Function
End Module
