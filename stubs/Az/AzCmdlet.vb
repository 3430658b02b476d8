' Stand-in for Azure, for AVDManage: the base of every stand-in cmdlet. Azure's state is one JSON
' file (its path in AVDMANAGE_AZURE_STATE) holding each kind of resource as a list of objects in
' the shape Azure PowerShell returns them; cmdlets select from it and change it.
Imports System.IO
Imports System.Threading
Imports Newtonsoft.Json

Public MustInherit Class AzCmdlet
    Inherits PSCmdlet

    Private Shared ReadOnly StatePath As String = Environment.GetEnvironmentVariable("AVDMANAGE_AZURE_STATE")

    ' Reads the state, lets the cmdlet change it and writes it back under one lock on the file,
    ' so background jobs in other processes see each change whole.
    Protected Function State(Optional change As Action(Of JObject) = Nothing) As JObject
        For attempt = 1 To 200
            Try
                Using file As New FileStream(StatePath, FileMode.Open, FileAccess.ReadWrite, FileShare.None)
                    Dim root = JObject.Parse(New StreamReader(file).ReadToEnd())
                    If change IsNot Nothing Then
                        change(root)
                        file.SetLength(0)
                        Dim writer As New StreamWriter(file)
                        writer.Write(root.ToString(Formatting.Indented))
                        writer.Flush()
                    End If
                    Return root
                End Using
            Catch ex As IOException When attempt < 200
                Thread.Sleep(50)
            End Try
        Next
        Return Nothing
    End Function

    Protected Function List(kind As String) As IEnumerable(Of JObject)
        Return If(CType(State()(kind), JArray), New JArray).Cast(Of JObject)()
    End Function

    ' The objects of a kind whose named properties equal the given values; a value of Nothing
    ' (a parameter that was not given) matches everything.
    Protected Function Find(kind As String, ParamArray filters() As Object) As IEnumerable(Of JObject)
        Dim found = List(kind)
        For i = 0 To filters.Length - 1 Step 2
            Dim name = CStr(filters(i)), value = filters(i + 1)
            If value IsNot Nothing Then found = found.Where(Function(o) String.Equals(CStr(o(name)), CStr(value), StringComparison.OrdinalIgnoreCase))
        Next
        Return found.ToList()
    End Function

    ' A new resource's ID in the signed-in subscription.
    Protected Function NewId(resourceGroup As String, type As String, name As String) As String
        Return "/subscriptions/" & CStr(State()("context")("subscriptionId")) & "/resourceGroups/" & resourceGroup & "/providers/" & type & "/" & name
    End Function

    Protected Sub Add(kind As String, item As JObject)
        State(Sub(s)
                  If s(kind) Is Nothing Then s(kind) = New JArray
                  CType(s(kind), JArray).Add(item)
              End Sub)
    End Sub

    ' Removes the resources of a kind that match; fails when none does.
    Protected Sub Remove(kind As String, what As String, match As Func(Of JObject, Boolean))
        Dim removed = 0
        State(Sub(s)
                  For Each item In CType(s(kind), JArray).Cast(Of JObject).Where(match).ToList()
                      item.Remove()
                      removed += 1
                  Next
              End Sub)
        If removed = 0 Then Fail("The Resource '" & what & "' was not found.")
    End Sub

    ' Changes the stored resource of a kind with this ID.
    Protected Sub Change(kind As String, id As String, action As Action(Of JObject))
        State(Sub(s) action(CType(s(kind), JArray).Cast(Of JObject).First(Function(o) String.Equals(CStr(o("Id")), id, StringComparison.OrdinalIgnoreCase))))
    End Sub

    Protected Shared Function Named(o As JObject, resourceGroup As String, name As String) As Boolean
        Return String.Equals(CStr(o("ResourceGroupName")), resourceGroup, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(CStr(o("Name")), name, StringComparison.OrdinalIgnoreCase)
    End Function

    Protected Sub Emit(items As IEnumerable(Of JObject))
        For Each item In items
            WriteObject(ToPS(item))
        Next
    End Sub

    Protected Sub Fail(message As String)
        ThrowTerminatingError(New ErrorRecord(New InvalidOperationException(message), "AzStandIn", ErrorCategory.InvalidOperation, Nothing))
    End Sub

    ' JSON objects become PSObjects with one property each, lists arrays and values themselves;
    ' a Settings object becomes ExtensionSettings, and
    ' a Parameters object becomes a Hashtable.
    ' What a cmdlet was handed back as JSON: PowerShell objects, hashtables and lists as objects
    ' and arrays, anything else as a value.
    Public Shared Function FromPS(value As Object) As JToken
        If TypeOf value Is PSObject Then
            Dim ps = CType(value, PSObject)
            If TypeOf ps.BaseObject IsNot PSCustomObject Then Return FromPS(ps.BaseObject)
            Dim obj As New JObject
            For Each p In ps.Properties
                obj(p.Name) = FromPS(p.Value)
            Next
            Return obj
        End If
        If value Is Nothing Then Return JValue.CreateNull()
        If TypeOf value Is ExtensionSettings Then Return CType(value, ExtensionSettings).Json.DeepClone()
        If TypeOf value Is JToken Then Return CType(value, JToken).DeepClone()
        If TypeOf value Is IDictionary Then
            Dim obj As New JObject
            For Each entry As DictionaryEntry In CType(value, IDictionary)
                obj(CStr(entry.Key)) = FromPS(entry.Value)
            Next
            Return obj
        End If
        If TypeOf value Is IEnumerable AndAlso TypeOf value IsNot String Then Return New JArray(CType(value, IEnumerable).Cast(Of Object).Select(Function(v) FromPS(v)))
        Return JToken.FromObject(value)
    End Function

    Public Shared Function ToPS(token As JToken, Optional name As String = Nothing) As Object
        Select Case token.Type
            Case JTokenType.Object
                If name = "Settings" Then Return New ExtensionSettings(CType(token, JObject))
                If name = "Parameters" OrElse name = "UserAssignedIdentities" Then
                    Dim table As New Hashtable
                    For Each p In CType(token, JObject).Properties()
                        table(p.Name) = ToPS(p.Value)
                    Next
                    Return table
                End If
                Dim obj As New PSObject
                For Each p In CType(token, JObject).Properties()
                    obj.Properties.Add(New PSNoteProperty(p.Name, ToPS(p.Value, p.Name)))
                Next
                Return obj
            Case JTokenType.Array
                Return CType(token, JArray).Select(Function(t) ToPS(t)).ToArray()
            Case Else
                Return CType(token, JValue).Value
        End Select
    End Function
End Class

' A VM extension's settings: indexed by key as Azure's JSON object is, and listed as settings
' that print as their JSON text.
Public Class ExtensionSettings
    Implements IEnumerable

    Friend ReadOnly Json As JObject

    Public Sub New(settings As JObject)
        Json = settings
    End Sub

    Default Public ReadOnly Property Item(key As String) As JToken
        Get
            Return Json(key)
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
        Return Json.Properties().Select(Function(p) New JsonSetting(p)).GetEnumerator()
    End Function
End Class

' One setting of a VM extension, printing as its JSON text.
Public Class JsonSetting
    Private ReadOnly prop As JProperty

    Public Sub New(p As JProperty)
        prop = p
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return prop.Name
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return prop.ToString()
    End Function
End Class
