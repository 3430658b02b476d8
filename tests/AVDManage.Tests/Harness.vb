' Drives the running program from the test thread: every touch of a control goes through the UI
' thread, and modal message boxes and dialogs are answered while they are open.
Imports System.Reflection
Imports System.Threading

Public Module Harness
    Public ReadOnly Property App As AVDManage.Form1
        Get
            Return Application.OpenForms.OfType(Of AVDManage.Form1)().FirstOrDefault()
        End Get
    End Property

    ' The start has ended once Form1_Load has put the tenant in its combo.
    Public Sub WaitForStart()
        WaitFor(Function() App IsNot Nothing AndAlso App.Visible AndAlso UI(Function() Ctl(Of ComboBox)("CBTenantID").Items.Count > 0))
        UI(Sub() Return)
        Dim box = AnswerBox(DialogResult.OK)
        If box IsNot Nothing Then Throw New Exception("The start showed: " & box)
    End Sub

    Public Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Integer = 120)
        Dim deadline = Date.Now.AddSeconds(seconds)
        Do Until condition()
            If Date.Now > deadline Then Throw New TimeoutException("Timed out waiting")
            Thread.Sleep(100)
        Loop
    End Sub

    Public Sub UI(action As Action)
        App.Invoke(action)
    End Sub

    Public Function UI(Of T)(func As Func(Of T)) As T
        Return CType(App.Invoke(func), T)
    End Function

    ' A control or field the form declares (Friend WithEvents members included).
    Public Function Member(Of T)(owner As Object, name As String) As T
        Dim flags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance
        Dim prop = owner.GetType().GetProperty(name, flags)
        Return CType(If(prop IsNot Nothing, prop.GetValue(owner), owner.GetType().GetField(name, flags).GetValue(owner)), T)
    End Function

    Public Function Ctl(Of T)(name As String) As T
        Return Member(Of T)(App, name)
    End Function

    Public Function Text(name As String) As String
        Return UI(Function() Ctl(Of Control)(name).Text)
    End Function

    Private Function OpenBox() As Form
        Return UI(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm"))
    End Function

    ' Answers the open message box, if any; returns its text, or Nothing when none is open.
    Public Function AnswerBox(answer As DialogResult) As String
        Dim box = OpenBox()
        If box Is Nothing Then Return Nothing
        Dim text = Member(Of String)(box, "msgbox_text")
        UI(Sub() box.DialogResult = answer)
        WaitFor(Function() OpenBox() IsNot box)
        Return text
    End Function

    ' Starts an action on the UI thread and answers each message box it opens with the next
    ' answer (OK when none is left) until the action ends; returns the boxes' texts.
    Public Function Trigger(action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim texts As New List(Of String), done = False, failure As Exception = Nothing
        App.BeginInvoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                            done = True
                        End Sub)
        WaitFor(Function()
                    Dim text = AnswerBox(If(texts.Count < answers.Length, answers(texts.Count), DialogResult.OK))
                    If text IsNot Nothing Then texts.Add(text)
                    Return done
                End Function, 300)
        If failure IsNot Nothing Then Throw New Exception("The action threw", failure)
        Return texts
    End Function

    Public Sub CloseDialogs()
        UI(Sub()
               For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x IsNot App AndAlso x.Modal).ToList()
                   f.DialogResult = DialogResult.Cancel
               Next
           End Sub)
    End Sub
End Module
