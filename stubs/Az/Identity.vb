' Stand-in for Azure, for AVDManage: Az.ManagedServiceIdentity and Az.Automation cmdlets, and
' Microsoft Graph's sign-in.

<Cmdlet(VerbsCommon.Get, "AzUserAssignedIdentity")>
Public Class GetAzUserAssignedIdentity
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("identities", "Name", Name, "ResourceGroupName", ResourceGroupName))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationAccount")>
Public Class GetAzAutomationAccount
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("automationAccounts", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", Name))
    End Sub
End Class

' Accepts a token that Get-AzAccessToken issued for Microsoft Graph to the signed-in account.
<Cmdlet(VerbsCommunications.Connect, "MgGraph")>
Public Class ConnectMgGraph
    Inherits AzCmdlet

    <Parameter> Public Property AccessToken As Object

    Protected Overrides Sub ProcessRecord()
        Dim token = If(TypeOf AccessToken Is PSObject, CType(AccessToken, PSObject).BaseObject, AccessToken)
        If TypeOf token Is Security.SecureString Then token = New Net.NetworkCredential("", CType(token, Security.SecureString)).Password
        ' The stub reads the token as base64 UTF-8 text of account, tenant ID and resource name
        ' joined by "|". It accepts the token only when the account matches the current Az context
        ' and the resource is MSGraph. The real Connect-MgGraph takes a JWT and does not compare
        ' it with an Az sign-in.
        Dim parts = Text.Encoding.UTF8.GetString(Convert.FromBase64String(CStr(token))).Split("|"c)
        Dim context = State()("context")
        If parts.Length < 3 OrElse context.Type = JTokenType.Null OrElse parts(0) <> CStr(context("account")) OrElse parts(2) <> "MSGraph" Then Fail("Invalid access token for Microsoft Graph.")
        WriteObject(ToPS(New JObject From {{"Account", parts(0)}, {"TenantId", parts(1)}, {"AuthType", "UserProvidedAccessToken"}}))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationRunbook")>
Public Class GetAzAutomationRunbook
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("runbooks", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", Name))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationSchedule")>
Public Class GetAzAutomationSchedule
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Name As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("schedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", Name))
    End Sub
End Class

<Cmdlet(VerbsCommon.Get, "AzAutomationScheduledRunbook")>
Public Class GetAzAutomationScheduledRunbook
    Inherits AzCmdlet

    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property JobScheduleId As String
    <Parameter> Public Property RunbookName As String

    Protected Overrides Sub ProcessRecord()
        Emit(Find("jobSchedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "JobScheduleId", JobScheduleId, "RunbookName", RunbookName))
    End Sub
End Class

' Publishes a runbook from a script file, replacing one of the same name.
<Cmdlet(VerbsData.Import, "AzAutomationRunbook")>
Public Class ImportAzAutomationRunbook
    Inherits AzCmdlet

    <Parameter> Public Property Path As String
    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Type As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Description As String
    <Parameter> Public Property Published As SwitchParameter
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        If Not Find("automationAccounts", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName).Any() Then Fail("Automation account " & AutomationAccountName & " was not found.")
        Dim runbook As New JObject From {{"Name", Name}, {"AutomationAccountName", AutomationAccountName}, {"ResourceGroupName", ResourceGroupName}, {"State", If(Published.IsPresent, "Published", "New")},
                                         {"RunbookType", Type}, {"Description", Description}, {"Script", IO.File.ReadAllText(Path)}, {"LastModifiedTime", DateTime.UtcNow}}
        State(Sub(s)
                  ' An existing runbook of the same name in the account is replaced even without
                  ' -Force, while the real cmdlet needs -Force to overwrite. The match here is
                  ' case-sensitive and ignores the resource group.
                  CType(s("runbooks"), JArray).Cast(Of JObject).Where(Function(r) CStr(r("Name")) = Name AndAlso CStr(r("AutomationAccountName")) = AutomationAccountName).ToList().ForEach(Sub(r) r.Remove())
                  CType(s("runbooks"), JArray).Add(runbook)
              End Sub)
        WriteObject(ToPS(runbook))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzAutomationRunbook")>
Public Class RemoveAzAutomationRunbook
    Inherits AzCmdlet

    <Parameter(ValueFromPipelineByPropertyName:=True)> <[Alias]("RunbookName")> Public Property Name As String
    <Parameter(ValueFromPipelineByPropertyName:=True)> Public Property ResourceGroupName As String
    <Parameter(ValueFromPipelineByPropertyName:=True)> Public Property AutomationAccountName As String
    <Parameter> Public Property Force As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        Remove("runbooks", "runbooks/" & Name, Function(r) Named(r, ResourceGroupName, Name) AndAlso CStr(r("AutomationAccountName")) = AutomationAccountName)
    End Sub
End Class

' A new client secret for an application, valid until the given date; its text is shown once.
<Cmdlet(VerbsCommon.[New], "AzADAppCredential")>
Public Class NewAzADAppCredential
    Inherits AzCmdlet

    <Parameter> Public Property ApplicationId As String
    <Parameter> Public Property EndDate As DateTime

    Protected Overrides Sub ProcessRecord()
        Dim app = Find("applications", "AppId", ApplicationId).FirstOrDefault()
        If app Is Nothing Then Fail("Application with AppId " & ApplicationId & " was not found.")
        Dim secret = Convert.ToBase64String(Security.Cryptography.RandomNumberGenerator.GetBytes(30))
        Dim credential As New JObject From {{"KeyId", Guid.NewGuid().ToString()}, {"StartDateTime", DateTime.UtcNow}, {"EndDateTime", EndDate}, {"Hint", secret.Substring(0, 3)}}
        Change("applications", CStr(app("Id")), Sub(a)
                                                     If a("PasswordCredentials") Is Nothing Then a("PasswordCredentials") = New JArray
                                                     CType(a("PasswordCredentials"), JArray).Add(credential)
                                                 End Sub)
        credential("SecretText") = secret
        WriteObject(ToPS(credential))
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzAutomationAccount")>
Public Class NewAzAutomationAccount
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property Location As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AssignSystemIdentity As SwitchParameter

    Protected Overrides Sub ProcessRecord()
        If Find("automationAccounts", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", Name).Any() Then Fail("Automation account " & Name & " already exists.")
        Dim account As New JObject From {{"AutomationAccountName", Name}, {"ResourceGroupName", ResourceGroupName}, {"Location", Location}, {"State", "Ok"}, {"CreationTime", DateTime.UtcNow},
                                         {"Identity", If(AssignSystemIdentity.IsPresent, New JObject From {{"Type", "SystemAssigned"}, {"PrincipalId", Guid.NewGuid().ToString()}, {"TenantId", State()("context")("tenantId")}}, Nothing)}}
        Add("automationAccounts", account)
        WriteObject(ToPS(account))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzAutomationAccount")>
Public Class RemoveAzAutomationAccount
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Force As SwitchParameter

    ' The account goes with what it holds: runbooks, schedules and their links.
    Protected Overrides Sub ProcessRecord()
        Remove("automationAccounts", "automationAccounts/" & Name, Function(a) CStr(a("AutomationAccountName")) = Name AndAlso CStr(a("ResourceGroupName")) = ResourceGroupName)
        State(Sub(s)
                  For Each kind In {"runbooks", "schedules", "jobSchedules"}
                      CType(s(kind), JArray).Cast(Of JObject).Where(Function(c) CStr(c("AutomationAccountName")) = Name AndAlso CStr(c("ResourceGroupName")) = ResourceGroupName).ToList().ForEach(Sub(c) c.Remove())
                  Next
              End Sub)
    End Sub
End Class

<Cmdlet(VerbsCommon.[New], "AzUserAssignedIdentity")>
Public Class NewAzUserAssignedIdentity
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property Location As String

    Protected Overrides Sub ProcessRecord()
        If Find("identities", "Name", Name, "ResourceGroupName", ResourceGroupName).Any() Then Fail("Identity " & Name & " already exists.")
        Dim identity As New JObject From {{"Name", Name}, {"ResourceGroupName", ResourceGroupName}, {"Location", Location}, {"Id", NewId(ResourceGroupName, "Microsoft.ManagedIdentity/userAssignedIdentities", Name)},
                                          {"PrincipalId", Guid.NewGuid().ToString()}, {"ClientId", Guid.NewGuid().ToString()}, {"TenantId", State()("context")("tenantId")}}
        Add("identities", identity)
        WriteObject(ToPS(identity))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzUserAssignedIdentity")>
Public Class RemoveAzUserAssignedIdentity
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String

    Protected Overrides Sub ProcessRecord()
        Remove("identities", "userAssignedIdentities/" & Name, Function(i) Named(i, ResourceGroupName, Name))
    End Sub
End Class

' A schedule that runs once, every day or on the given days of every week, from its start time.
<Cmdlet(VerbsCommon.[New], "AzAutomationSchedule")>
Public Class NewAzAutomationSchedule
    Inherits AzCmdlet

    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property TimeZone As String
    <Parameter> Public Property Name As String
    <Parameter> Public Property StartTime As DateTimeOffset
    <Parameter> Public Property OneTime As SwitchParameter
    <Parameter> Public Property DayInterval As Integer
    <Parameter> Public Property WeekInterval As Integer
    <Parameter> Public Property DaysOfWeek As DayOfWeek()

    Protected Overrides Sub ProcessRecord()
        If Find("schedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", Name).Any() Then Fail("A schedule named " & Name & " already exists.")
        ' Any StartTime is accepted here, while the service requires it to be at least a few
        ' minutes after the schedule is created. For a weekly schedule, NextRun steps a day at a
        ' time from StartTime to the first listed weekday.
        Dim nextRun = StartTime
        If WeekInterval > 0 Then
            Do Until DaysOfWeek.Contains(nextRun.DayOfWeek)
                nextRun = nextRun.AddDays(1)
            Loop
        End If
        Dim schedule As New JObject From {{"Name", Name}, {"AutomationAccountName", AutomationAccountName}, {"ResourceGroupName", ResourceGroupName}, {"StartTime", StartTime},
                                          {"ExpiryTime", If(OneTime.IsPresent, StartTime, DateTimeOffset.MaxValue)}, {"NextRun", nextRun},
                                          {"Frequency", If(OneTime.IsPresent, "OneTime", If(WeekInterval > 0, "Week", "Day"))}, {"Interval", If(OneTime.IsPresent, Nothing, CType(Math.Max(DayInterval, WeekInterval), JToken))},
                                          {"TimeZone", TimeZone}, {"IsEnabled", True},
                                          {"WeeklyScheduleOptions", If(WeekInterval > 0, New JObject From {{"DaysOfWeek", New JArray(DaysOfWeek.Select(Function(d) d.ToString()))}}, Nothing)}}
        Add("schedules", schedule)
        WriteObject(ToPS(schedule))
    End Sub
End Class

<Cmdlet(VerbsCommon.Remove, "AzAutomationSchedule")>
Public Class RemoveAzAutomationSchedule
    Inherits AzCmdlet

    <Parameter> Public Property Name As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property Force As SwitchParameter

    ' The runbooks linked to the schedule are unlinked with it.
    Protected Overrides Sub ProcessRecord()
        Remove("schedules", "schedules/" & Name, Function(s) Named(s, ResourceGroupName, Name) AndAlso CStr(s("AutomationAccountName")) = AutomationAccountName)
        State(Sub(s) CType(s("jobSchedules"), JArray).Cast(Of JObject).Where(Function(j) CStr(j("ScheduleName")) = Name AndAlso CStr(j("AutomationAccountName")) = AutomationAccountName).ToList().ForEach(Sub(j) j.Remove()))
    End Sub
End Class

<Cmdlet(VerbsLifecycle.Register, "AzAutomationScheduledRunbook")>
Public Class RegisterAzAutomationScheduledRunbook
    Inherits AzCmdlet

    <Parameter> Public Property AutomationAccountName As String
    <Parameter> Public Property ResourceGroupName As String
    <Parameter> Public Property RunbookName As String
    <Parameter> Public Property ScheduleName As String
    <Parameter> Public Property Parameters As Hashtable

    Protected Overrides Sub ProcessRecord()
        If Not Find("runbooks", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", RunbookName).Any() Then Fail("Runbook " & RunbookName & " was not found.")
        If Not Find("schedules", "ResourceGroupName", ResourceGroupName, "AutomationAccountName", AutomationAccountName, "Name", ScheduleName).Any() Then Fail("Schedule " & ScheduleName & " was not found.")
        Dim link As New JObject From {{"JobScheduleId", Guid.NewGuid().ToString()}, {"RunbookName", RunbookName}, {"ScheduleName", ScheduleName}, {"AutomationAccountName", AutomationAccountName},
                                      {"ResourceGroupName", ResourceGroupName}, {"Parameters", FromPS(Parameters)}}
        Add("jobSchedules", link)
        WriteObject(ToPS(link))
    End Sub
End Class
