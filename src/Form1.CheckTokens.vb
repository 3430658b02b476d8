' Refreshes the Azure Resource Manager and Graph access tokens shortly before either expires,
' unless authentication is bypassed, and reconnects the shared PowerShell session with them. New
' expiry times are shown on the form and kept for the next check. It then decides whether to offer
' the delete-Entra-device option. The option is enabled only when Az login uses WAM, the Graph
' directory module is installed and Connect-MgGraph returns output. Every other outcome, including
' an exception, disables the option and sets the stored preference to False.
Imports System.Security
Imports Microsoft.IdentityModel.JsonWebTokens
Imports Microsoft.Win32
Imports System.Management.Automation
Imports System.Threading
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Collections.ObjectModel
Imports System.Net.Mail
Imports System.IO
Imports Azure
Imports Azure.Core
Imports Azure.ResourceManager
Imports Azure.Identity

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Function CheckTokens()
        'Check Token Expiry Date
        If BypassAuth = "False" Then

            ' Refresh starts five minutes early. For a token expiring at 10:03 UTC, 10:03 minus 5
            ' gives 09:58, which is before a current time of 10:00, so both tokens are renewed
            ' even if only one is near expiry.
            If (ARMtokenexpires.ToUniversalTime.AddMinutes(-5) < DateTimeOffset.Now.ToUniversalTime) Or (AZTokenExpires.ToUniversalTime.AddMinutes(-5) < DateTimeOffset.Now.ToUniversalTime) Then
                Try
                    Dim cancelToken As New Threading.CancellationToken()
                    ' The saved authentication record is reloaded only when its file exists;
                    ' otherwise authrecord keeps its current value.
                    If (File.Exists(AUTH_RECORD_PATH)) Then
                        Using stream As New FileStream(AUTH_RECORD_PATH, FileMode.Open, FileAccess.Read)
                            authrecord = AuthenticationRecord.Deserialize(stream)
                        End Using
                    End If

                    creds = credential.GetToken(tokenARM, cancelToken)
                    Me.LabARMExp.Text = creds.ExpiresOn.ToString
                    ARMtokenexpires = creds.ExpiresOn
                    creds2 = credential.GetToken(tokenAZ, cancelToken)
                    Me.LabAADExp.Text = creds2.ExpiresOn.ToString
                    AZTokenExpires = creds2.ExpiresOn

                    PS.AddCommand("connect-azaccount").AddParameter("Scope", "CurrentUser").AddParameter("AccountId", strusername).AddParameter("AccessToken", creds.Token).AddParameter("TenantId", strTenantID).AddParameter("SubscriptionId", strSubscriptionID).AddParameter("MicrosoftGraphAccessToken", creds2.Token).AddParameter("Force")
                    results = PS.Invoke()
                    ' The PowerShell object is shared, so commands are cleared after each Invoke;
                    ' otherwise they would stay queued for the next call.
                    PS.Commands.Clear()

                Catch ex As Exception
                    PS.Commands.Clear()
                    Me.Cursor = Cursors.Default
                    ' Without a usable token the application shows the message and then closes.
                    MsgBox("Unable to acquire Access Token. Exit." & vbCrLf & ex.Message, vbOKOnly, "Azure Authentication")
                    Me.Close()

                    Application.Exit()
                End Try

                Try
                    PS.AddScript("get-azconfig | Where-Object {$_.Key -eq 'EnableLoginByWAM'}  | select value")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    ' The first result's Value property holds the setting as text. An empty result
                    ' throws here and falls to the Catch below, which disables the option.
                    WAM = results(0).Members.Item("Value").Value.ToString
                    If WAM = "True" Then

                        ' Both scripts run in one Invoke, so progress output is silenced before
                        ' the module is listed.
                        PS.AddScript("$ProgressPreference='SilentlyContinue'")
                        PS.AddScript("Get-Module -ListAvailable Microsoft.Graph.Identity.DirectoryManagement | Sort-Object Name -Unique")
                        results = PS.Invoke()
                        PS.Commands.Clear()

                        If results.Count < 1 Then
                            Me.PrefDelEntraDevice.Enabled = False
                            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                            Me.PrefDelEntraDevice.Checked = False
                            Me.PrefDelEntraDevice.Enabled = False
                            DeleteEntra = "False"
                        Else
                            ' Graph is connected with a token taken from the Az context connected
                            ' above. Any output counts as success at the check below.
                            PS.AddScript("$at=(Get-AzAccessToken -ResourceTypeName MSGraph).Token;Connect-MgGraph -AccessToken $at;")
                            PSresults = PS.Invoke()
                            PS.Commands.Clear()
                            If PSresults.Count > 0 Then
                                Me.PrefDelEntraDevice.Enabled = True
                                ' The checkbox is ticked only when the registry value is True. A
                                ' missing value makes ToString throw, and the Catch then disables
                                ' the option.
                                If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", Nothing).ToString = "True" Then
                                    Me.PrefDelEntraDevice.Checked = True
                                    DeleteEntra = "True"
                                End If
                            Else
                                My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                                Me.PrefDelEntraDevice.Checked = False
                                DeleteEntra = "False"
                                Me.PrefDelEntraDevice.Enabled = "False"
                            End If
                        End If
                    Else

                        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                        Me.PrefDelEntraDevice.Checked = False
                        DeleteEntra = "False"
                        Me.PrefDelEntraDevice.Enabled = "False"
                    End If
                Catch ex As Exception
                    PS.Commands.Clear()
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "DeleteEntraDevice", "False")
                    Me.PrefDelEntraDevice.Checked = False
                    Me.PrefDelEntraDevice.Enabled = False
                    DeleteEntra = "False"
                End Try

            End If
        End If
    End Function

End Class
