' Scenarios that end the program, each run in a process of its own by a test.
Imports System.Text.RegularExpressions

Public Module Children
    ' The seed a scenario starts from.
    Public Function Prepare(name As String, seed As String) As String
        Select Case name
            Case "nocontext"
                Return Regex.Replace(seed, """context"": \{[^}]*\}", """context"": null")
        End Select
        Return seed
    End Function

    ' Runs a scenario in this process (the child's side).
    Public Function Run(name As String) As Integer
        If name = "openconfig" Then Return OpenConfig()
        Return AnswerUntilExit()
    End Function

    ' Starts a scenario in a process of its own and returns what it printed.
    Public Function Spawn(name As String) As String
        Dim child = Process.Start(New ProcessStartInfo("mono", """" & GetType(Runner).Assembly.Location & """ bypassauth " & name) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output = child.StandardOutput.ReadToEnd()
        Assert.True(child.WaitForExit(120000))
        Return output
    End Function

    ' Opens a saved configuration, as a user does after a start, and prints the tree.
    Private Function OpenConfig() As Integer
        Harness.WaitForStart()
        Dim file = Runner.StatePath & ".config"
        IO.File.WriteAllLines(file, {"TenantID=72f988bf-0000-4000-8000-00000000c0de", "SubscriptionID=5f1c2d3e-1111-4222-8333-944455556666", "Location=westeurope",
                                     "ScaleSetRG=rg-avd-scalesets", "MasterVMRG=rg-avd-master", "AVDRG=rg-avd-hostpool"})
        For Each message In Harness.Trigger(Sub() Harness.Ctl(Of Button)("ButOpenConfig").PerformClick(), file)
            Console.WriteLine("MESSAGE: " & message)
        Next
        For Each node In Views.TreePaths()
            Console.WriteLine("NODE " & node)
        Next
        Console.WriteLine("CONFIG " & Harness.Text("LabConfigName"))
        Console.Out.Flush()
        IO.File.Delete(file)
        IO.File.Delete(Runner.StatePath)
        Environment.Exit(0)
        Return 0
    End Function

    ' Answers every message box until the program ends, printing each box's text.
    Private Function AnswerUntilExit() As Integer
        Harness.WaitFor(Function() Harness.App IsNot Nothing)
        Dim answered As Form = Nothing
        Try
            Do Until Harness.App Is Nothing OrElse Harness.App.IsDisposed
                Dim modal = Harness.TopModal()
                If modal IsNot Nothing AndAlso modal IsNot answered Then
                    Console.WriteLine("MESSAGE: " & Harness.Answer(modal, Nothing))
                    answered = modal
                End If
                Threading.Thread.Sleep(100)
            Loop
        Catch ex As Exception When Harness.App Is Nothing OrElse Harness.App.IsDisposed OrElse TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is ObjectDisposedException
        End Try
        Return 0
    End Function
End Module
