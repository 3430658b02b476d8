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

    ' Answers every message box until the program ends, printing each box's text.
    Public Function Run(name As String) As Integer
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
