' Stand-in for the PowerShell hosting API (System.Management.Automation) under Mono: only the
' members that AVDManage calls, with the real API's names and shapes. It runs no PowerShell
' itself: each pipeline goes to real PowerShell (pwsh), in the one process its RunspacePool
' started, and comes back as PowerShell's own CliXml.
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Text

Namespace System.Management.Automation

    ''' <summary>
    ''' Builds a pipeline as PSCommand items, one per AddScript or AddCommand, with AddParameter and
    ''' AddArgument attaching to the last item; Invoke turns the items into JSON and hands them to
    ''' RunspacePool.Run, so RunspacePool must be set first, unlike the real class, which can run
    ''' without a pool.
    ''' </summary>
    Public Class PowerShell
        Public Property RunspacePool As Runspaces.RunspacePool
        Public ReadOnly Property Commands As New PSCommand

        Public Shared Function Create() As PowerShell
            Return New PowerShell
        End Function

        Public Function AddScript(script As String) As PowerShell
            Commands.Items.Add(New PSCommand.Item With {.Script = script})
            Return Me
        End Function

        Public Function AddCommand(cmdlet As String) As PowerShell
            Commands.Items.Add(New PSCommand.Item With {.Name = cmdlet})
            Return Me
        End Function

        Public Function AddParameter(parameterName As String, value As Object) As PowerShell
            Commands.Items.Last.Parameters.Add(New KeyValuePair(Of String, Object)(parameterName, value))
            Return Me
        End Function

        ' A parameter with no value is a switch.
        Public Function AddParameter(parameterName As String) As PowerShell
            Return AddParameter(parameterName, True)
        End Function

        Public Function AddArgument(value As Object) As PowerShell
            Commands.Items.Last.Arguments.Add(value)
            Return Me
        End Function

        Public Function Invoke() As Collection(Of PSObject)
            Return RunspacePool.Run(Commands.ToJson())
        End Function
    End Class

    Public Class PSCommand
        Friend Class Item
            Public Script As String
            Public Name As String
            Public Parameters As New List(Of KeyValuePair(Of String, Object))
            Public Arguments As New List(Of Object)
        End Class

        Friend ReadOnly Items As New List(Of Item)

        Public Sub Clear()
            Items.Clear()
        End Sub

        ' The pipeline as JSON for the pwsh loop: [{"s":script,"a":[args]} | {"c":name,"p":[[name,value],...]}].
        Friend Function ToJson() As String
            Dim sb As New StringBuilder("[")
            For Each cmd In Items
                If sb.Length > 1 Then sb.Append(",")
                ' Arguments on a command item and parameters on a script item are never written,
                ' so they never reach pwsh, whereas the real API passes both.
                If cmd.Script IsNot Nothing Then
                    sb.Append("{""s"":").Append(Json(cmd.Script)).Append(",""a"":").Append(Json(cmd.Arguments)).Append("}")
                Else
                    sb.Append("{""c"":").Append(Json(cmd.Name)).Append(",""p"":[")
                    sb.Append(String.Join(",", cmd.Parameters.Select(Function(p) "[" & Json(p.Key) & "," & Json(p.Value) & "]")))
                    sb.Append("]}")
                End If
            Next
            Return sb.Append("]").ToString()
        End Function

        Private Shared Function Json(value As Object) As String
            If value Is Nothing Then Return "null"
            If TypeOf value Is Boolean Then Return If(CBool(value), "true", "false")
            If TypeOf value Is ScriptBlock Then Return "{""sb"":" & Json(value.ToString()) & "}"
            If TypeOf value Is Integer OrElse TypeOf value Is Long OrElse TypeOf value Is Double OrElse TypeOf value Is Short OrElse TypeOf value Is Decimal Then
                Return Convert.ToString(value, CultureInfo.InvariantCulture)
            End If
            If TypeOf value Is IEnumerable AndAlso TypeOf value IsNot String Then
                Return "[" & String.Join(",", CType(value, IEnumerable).Cast(Of Object).Select(Function(v) Json(v))) & "]"
            End If
            ' Any value not handled above, such as a Single, a Byte or another object, reaches
            ' pwsh as its invariant-culture string rather than as the object the real API would
            ' pass.
            Dim sb As New StringBuilder("""")
            For Each c In Convert.ToString(value, CultureInfo.InvariantCulture)
                If c = """"c OrElse c = "\"c Then
                    sb.Append("\"c).Append(c)
                ElseIf AscW(c) < 32 Then
                    sb.Append("\u").Append(AscW(c).ToString("x4"))
                Else
                    sb.Append(c)
                End If
            Next
            Return sb.Append("""").ToString()
        End Function
    End Class

    Public Class ScriptBlock
        Private ReadOnly text As String

        Private Sub New(script As String)
            text = script
        End Sub

        Public Shared Function Create(script As String) As ScriptBlock
            Return New ScriptBlock(script)
        End Function

        Public Overrides Function ToString() As String
            Return text
        End Function
    End Class

    ' Declared by the program; it builds its credentials in PowerShell.
    Public NotInheritable Class PSCredential
    End Class

    Public Class RuntimeException
        Inherits SystemException

        Public Sub New(message As String)
            MyBase.New(message)
        End Sub
    End Class

    Public Class PSObject
        Private ReadOnly text As String

        Public ReadOnly Property ImmediateBaseObject As Object
        Public ReadOnly Property Members As New PSMemberInfoCollection(Of PSMemberInfo)

        Friend Sub New(baseObject As Object, Optional toStringText As String = Nothing)
            ImmediateBaseObject = baseObject
            text = toStringText
        End Sub

        Public Overrides Function ToString() As String
            If text IsNot Nothing Then Return text
            Return Convert.ToString(ImmediateBaseObject, CultureInfo.InvariantCulture)
        End Function
    End Class

    Public Class PSMemberInfo
        Public Property Name As String
        Public Property Value As Object
    End Class

    Public Class PSMemberInfoCollection(Of T As PSMemberInfo)
        Implements IEnumerable(Of T)

        Private ReadOnly list As New List(Of T)

        Friend Sub New()
        End Sub

        Friend Sub Add(member As T)
            list.Add(member)
        End Sub

        ' Member names are matched as PowerShell matches them, ignoring case; Nothing when absent.
        Default Public ReadOnly Property Item(name As String) As T
            Get
                Return list.FirstOrDefault(Function(m) String.Equals(m.Name, name, StringComparison.OrdinalIgnoreCase))
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of T) Implements IEnumerable(Of T).GetEnumerator
            Return list.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return list.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace System.Management.Automation.Language
    Public NotInheritable Class CodeGeneration
        Private Sub New()
        End Sub

        ' Doubles every character PowerShell reads as a single quote, the curly ones included.
        Public Shared Function EscapeSingleQuotedStringContent(value As String) As String
            Dim sb As New StringBuilder(value.Length)
            For Each c In value
                If "'‘’‚‛".IndexOf(c) >= 0 Then sb.Append(c)
                sb.Append(c)
            Next
            Return sb.ToString()
        End Function
    End Class
End Namespace
