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
        Dim box = TopModal()
        If box IsNot Nothing Then Throw New Exception("The start showed: " & Answer(box, Nothing))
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

    ' A control or field that an object or one of its base classes declares (Friend WithEvents
    ' members and private fields included).
    Public Function Member(Of T)(owner As Object, name As String) As T
        Dim flags = BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.DeclaredOnly
        Dim type = owner.GetType()
        Do
            Dim prop = type.GetProperty(name, flags)
            If prop IsNot Nothing Then Return CType(prop.GetValue(owner), T)
            Dim field = type.GetField(name, flags)
            If field IsNot Nothing Then Return CType(field.GetValue(owner), T)
            type = type.BaseType
        Loop
    End Function

    ' Picks an item of a dialog's combo box, as a user does.
    Public Sub Choose(dialog As Form, combo As String, item As String)
        Member(Of ComboBox)(dialog, combo).SelectedItem = item
    End Sub

    Public Function Ctl(Of T)(name As String) As T
        Return Member(Of T)(App, name)
    End Function

    Public Function Text(name As String) As String
        Return UI(Function() Ctl(Of Control)(name).Text)
    End Function

    ' The modal window on top: a message box, a file dialog or one of the program's dialogs.
    Public Function TopModal() As Form
        Return UI(Function() Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f IsNot App AndAlso f.Modal AndAlso f.Visible))
    End Function

    ' Answers a modal window: a message box with a DialogResult (OK by default), a file dialog
    ' with a path (Nothing cancels it), a program dialog with an action that fills it in and
    ' closes it. Returns a message box's text, else Nothing.
    Public Function Answer(modal As Form, reply As Object) As String
        Select Case modal.GetType().Name
            Case "MessageBoxForm"
                If TypeOf reply Is [Delegate] Then Throw New Exception("Unexpected message: " & Member(Of String)(modal, "msgbox_text"))
                UI(Sub() modal.DialogResult = If(reply, DialogResult.OK))
                Return Member(Of String)(modal, "msgbox_text")
            Case "DialogForm"
                Dim dialog = Member(Of Object)(modal, "owner")
                UI(Sub()
                       If reply Is Nothing Then
                           modal.DialogResult = DialogResult.Cancel
                       Else
                           Member(Of ComboBox)(dialog, "fileNameComboBox").Text = CStr(reply)
                           Member(Of Button)(dialog, "openSaveButton").PerformClick()
                       End If
                   End Sub)
            Case Else
                ' Not waited for: its OK button may open a message box of its own.
                App.BeginInvoke(CType(reply, Action(Of Form)), modal)
        End Select
        Return Nothing
    End Function

    ' Starts an action on the UI thread, answers each modal window it opens with the next reply
    ' until the action ends, and returns the texts of the message boxes it showed.
    Public Function Trigger(action As Action, ParamArray replies() As Object) As List(Of String)
        Dim texts As New List(Of String), done = False, failure As Exception = Nothing
        Dim answered As Form = Nothing, used = 0
        App.BeginInvoke(Sub()
                            Try
                                action()
                            Catch ex As Exception
                                failure = ex
                            End Try
                            done = True
                        End Sub)
        WaitFor(Function()
                    Dim modal = TopModal()
                    If modal IsNot Nothing AndAlso modal IsNot answered Then
                        Dim text = Answer(modal, If(used < replies.Length, replies(used), Nothing))
                        If text IsNot Nothing Then texts.Add(text)
                        answered = modal
                        used += 1
                    End If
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

Public Module Views
    ' Every node of the resource tree as its path of texts.
    Public Function TreePaths() As String()
        Return UI(Function()
                      Dim paths As New List(Of String)
                      Dim walk As Action(Of TreeNodeCollection, String) = Nothing
                      walk = Sub(nodes, prefix)
                                 For Each node As TreeNode In nodes
                                     paths.Add(prefix & node.Text)
                                     walk(node.Nodes, prefix & node.Text & "/")
                                 Next
                             End Sub
                      walk(Ctl(Of TreeView)("AZTreeView").Nodes, "")
                      Return paths.ToArray()
                  End Function)
    End Function

    ' A grid's rows as their cell texts; JobRows the jobs grid's.
    Public Function Rows(grid As String) As List(Of String())
        Return UI(Function() Ctl(Of DataGridView)(grid).Rows.Cast(Of DataGridViewRow)().Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells.Cast(Of DataGridViewCell)().Select(Function(c) Convert.ToString(c.Value)).ToArray()).ToList())
    End Function

    Public Function JobRows() As List(Of String())
        Return Rows("DGJob")
    End Function

    ' Selects a tree node by its name, as a click on it does (a fresh selection even when it was
    ' selected already), refreshing the tree first when the node is not in it (an earlier test
    ' changed the state); returns the message boxes' texts.
    Public Function SelectNode(name As String, ParamArray replies() As Object) As List(Of String)
        Return Trigger(Sub()
                           Dim tree = Ctl(Of TreeView)("AZTreeView")
                           If tree.Nodes.Find(name, True).Length = 0 Then Ctl(Of ToolStripMenuItem)("WVDRefresh").PerformClick()
                           tree.SelectedNode = Nothing
                           tree.SelectedNode = tree.Nodes.Find(name, True).First()
                       End Sub, replies)
    End Function

    ' Clicks a menu item of the main window; returns the message boxes' texts.
    Public Function Click(item As String, ParamArray replies() As Object) As List(Of String)
        Return Trigger(Sub() Ctl(Of ToolStripMenuItem)(item).PerformClick(), replies)
    End Function

    ' Waits for the newest job of that name to end, as the jobs grid shows it; returns its status.
    ' The state decides, as under Mono a running job's row may carry an earlier row's end time.
    Public Function JobEnds(name As String) As String
        Dim row As String() = Nothing
        WaitFor(Function()
                    row = JobRows().FirstOrDefault(Function(r) r(0) = name)
                    Return row IsNot Nothing AndAlso row(2) <> "" AndAlso row(3) <> "Running" AndAlso row(3) <> "NotStarted"
                End Function, 180)
        Return row(3)
    End Function

    ' A resource of the Azure stand-in's state by its name, as its JSON text ("" when absent).
    Public Function Resource(name As String) As String
        Return If(System.Text.RegularExpressions.Regex.Matches(StateText(), "\n    \{[\s\S]*?\n    \}").Cast(Of System.Text.RegularExpressions.Match)().Select(Function(m) m.Value).FirstOrDefault(Function(r) r.Contains("""Name"": """ & name & """")), "")
    End Function

    Public Function StateText() As String
        Return IO.File.ReadAllText(Runner.StatePath)
    End Function
End Module
