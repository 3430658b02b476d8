' Runs the tests inside the program as a user starts it: the program's own entry point runs on
' this thread (Form1 its main form, bypassauth its first argument), and the tests run on a second
' thread, driving the window through Invoke and answering its modal dialogs. Each test starts
' from its own copy of the seed state. "Runner.exe bypassauth <child>" runs one child scenario.
Imports System.IO
Imports System.Reflection
Imports System.Threading

Public Module Runner
    Public Repo As String
    Public StatePath As String
    Private exitCode As Integer

    Public Function Main(args As String()) As Integer
        Repo = AppDomain.CurrentDomain.BaseDirectory
        Do Until Directory.Exists(Path.Combine(Repo, "stubs"))
            Repo = Path.GetDirectoryName(Repo.TrimEnd("/"c))
        Loop
        StatePath = Path.Combine(Path.GetTempPath(), "avdmanage-state-" & Process.GetCurrentProcess().Id & ".json")
        Environment.SetEnvironmentVariable("AVDMANAGE_AZURE_STATE", StatePath)
        Environment.SetEnvironmentVariable("PSModulePath", Path.Combine(Repo, "stubs/Az/Modules") & ":" & Environment.GetEnvironmentVariable("PSModulePath"))
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Repo, ".tools") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Environment.SetEnvironmentVariable("Windir", Path.Combine(Repo, "stubs/windir"))
        Environment.SetEnvironmentVariable("AVDMANAGE_MSTSC_LOG", StatePath & ".mstsc")
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree("Software\Quavavex", False)
        ResetState(If(args.Length > 1, Function(seed) Children.Prepare(args(1), seed), Nothing))

        Dim tests As New Thread(Sub() exitCode = If(args.Length > 1, Children.Run(args(1)), RunAll()))
        tests.Start()
        GetType(AVDManage.Form1).Assembly.GetType("AVDManage.My.MyApplication").GetMethod("Main", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, {args})
        tests.Join()
        File.Delete(StatePath)
        Return exitCode
    End Function

    Public Sub ResetState(Optional change As Func(Of String, String) = Nothing)
        Dim seed = File.ReadAllText(Path.Combine(Repo, "stubs/azure-seed.json"))
        File.WriteAllText(StatePath, If(change Is Nothing, seed, change(seed)))
    End Sub

    <Runtime.InteropServices.DllImport("libc")>
    Private Sub _exit(status As Integer)
    End Sub

    Private Function RunAll() As Integer
        Dim passed = 0, failed = 0
        Harness.WaitForStart()
        ' Config comes before the jobs that need a loaded configuration.
        For Each type In {GetType(StartTests), GetType(ConfigTests), GetType(PanelTests), GetType(VmJobTests), GetType(AutomationTests), GetType(ScaleSetTests)}
            For Each test In type.GetMethods(BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.DeclaredOnly)
                ResetState()
                Dim started = Date.Now
                Try
                    test.Invoke(Activator.CreateInstance(type), Nothing)
                    passed += 1
                    Console.WriteLine("PASS " & type.Name & "." & test.Name & " (" & CInt((Date.Now - started).TotalSeconds) & " s)")
                Catch ex As TargetInvocationException
                    failed += 1
                    Console.WriteLine("FAIL " & type.Name & "." & test.Name & ": " & ex.InnerException.ToString())
                    Harness.CloseDialogs()
                End Try
            Next
        Next
        Console.WriteLine(passed & " passed, " & failed & " failed")
        ' Closing the window would ask about running jobs and end the process with code 0, and
        ' Mono's finalizers of the forms fail at a normal exit, so the process ends at once.
        For Each file In {StatePath, StatePath & ".mstsc"}
            IO.File.Delete(file)
        Next
        Console.Out.Flush()
        _exit(If(failed = 0 AndAlso passed > 0, 0, 1))
        Return 0
    End Function
End Module
