' Deletes the scale set selected in the tree view and queues cleanup of its instances. After a
' confirmation, the code reads the resource's provisioning state through the shared PowerShell
' object PS. It then lists the set's instances and builds one script text per cleanup kind: host
' pool session hosts, directory computer objects, Entra devices, and AD/DNS removal run on a proxy
' VM. Each script and the final remove-azvmss are started as background jobs through PS2, after
' which the tree node is removed and RefreshJobs runs. Complexpwd is a separate check that returns
' "True" or "False" as a string.
Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Management.Automation
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Public Declarations"
#End Region

#Region "VMSS"
    Private Sub DeleteScaleSet_Click(sender As Object, e As EventArgs) Handles DeleteScaleSet.Click
        Dim scalename As String = AZTreeView.SelectedNode.Name
        Dim platform As String = AZTreeView.SelectedNode.Tag.ToString
        Dim PSresultList As Collection(Of PSObject)

        ' Choosing Cancel leaves before any PowerShell call is made.
        Dim result As Integer = MsgBox("Are you sure that you want to delete Scale Set: " + scalename + "?", MsgBoxStyle.OkCancel, "Delete Scale Set")
        If result = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        Dim currentprovisioningState As String
        Try
            ' Only the states Succeeded and Failed let deletion go on. If this query throws, for
            ' example because results has no item, the catch only clears the commands and deletion
            ' continues anyway.
            PS.AddScript("get-azresource -ResourceId " + VMSSID.Text + " -ApiVersion 2025-04-01 | select -ExpandProperty properties")
            results = PS.Invoke()
            ' Commands are cleared after each Invoke so these scripts are not run again on the
            ' next call through the shared PS.
            PS.Commands.Clear()
            currentprovisioningState = results.Item(0).Members("ProvisioningState").Value
            If currentprovisioningState = "Succeeded" Or currentprovisioningState = "Failed" Then
            Else
                MsgBox(scalename + " cannot be currently deleted. ProvisioningState: " + currentprovisioningState)
                Exit Sub
            End If
        Catch ex As Exception
            PS.Commands.Clear()
        End Try

        Dim VMSSMode As String
        VMSSMode = VSSOrchMode.Text


        Try
            If VMSSMode = "Uniform" Then
                ' In Uniform mode, instances come from Get-AzVmssVM. Instances already in the
                ' Deleting state are filtered out, so they get no cleanup scripts. The second
                ' script turns each instance into an object whose ComputerName and Name are read
                ' below.
                PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName " & strSSRG & " -VMScaleSetName " & scalename & " -instanceview | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.instanceid; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize; LatestModelApplied = $s.LatestModelApplied; PowerState=($s.InstanceView.Statuses | Where-Object {$_.code -like 'PowerState*'}).displaystatus}}")
            Else
                ' In any other mode, VMs in the resource group are matched on their scale set ID,
                ' and InstanceID is set to the VM name.
                PS.AddScript("$vms=get-azvm -ResourceGroupName " & strSSRG & " -status | Where-Object {$_.VirtualMachineScaleSet.Id -eq '" & VMSSID.Text & "'} | where-object {$_.ProvisioningState -ne 'Deleting'}")
                PS.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.Name; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize; LatestModelApplied = $s.LatestModelApplied; PowerState=$s.PowerState; ImageID=$s.StorageProfile.ImageReference.ID; ProfileTime=$s.Tags['VirtualMachineProfileTimeCreated']; ExactVersion=$s.StorageProfile.ImageReference.ExactVersion}}")
            End If
            ' If this throws, PSresultList stays Nothing. The For Each below then fails inside its
            ' Try, a message is shown, and no deletion job is started.
            PSresultList = PS.Invoke()
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
        End Try

        Dim myAVDHostVMstext As String = ""
        Dim ADsrvtext As String = ""
        Dim myADProxytext As String = ""
        Dim myEntraAuthToken As String
        ' The Entra script starts with getting a token and connecting to Graph. Device removals
        ' for each instance are appended after it.
        myEntraAuthToken = "$at=(Get-AzAccessToken -ResourceTypeName MSGraph).Token;Connect-MgGraph -AccessToken $at;"
        Try
            Dim myAVDHostPool As String = VSSWVDHostPool.Text
            Dim DomainName As String = VSSJoinADDomainName.Text
            For Each instance As PSObject In PSresultList
                Dim VMScriptName As String
                ' The computer name is preferred. Otherwise the Name is used with underscores
                ' dropped, so "vmss_3" becomes "vmss3".
                If instance.Members("ComputerName").Value <> Nothing Then
                    VMScriptName = instance.Members("ComputerName").Value.ToString
                Else
                    VMScriptName = instance.Members("Name").Value.ToString.Replace("_", "")
                End If
                Dim adchkvms As String
                ' The session host name is the bare computer name for Entra ID joins and the FQDN
                ' otherwise; for example, "host01" with domain "ad.local" gives "host01.ad.local".
                If labelVSSJoinType.Text = "Entra ID" Then
                    adchkvms = VMScriptName
                Else
                    adchkvms = VMScriptName + "." + DomainName
                End If
                If VSSWVDHostPool.Text <> "N/A" Then
                    ' Each check-then-remove ends with ";", so a single job covers every instance.
                    myAVDHostVMstext = myAVDHostVMstext + "if (Get-AzWvdSessionHost -HostPoolName " + myAVDHostPool + " -ResourceGroupName " + strWVDRG + " -Name " + adchkvms + " -ErrorAction SilentlyContinue) {Remove-AzWvdSessionHost -HostPoolName " + myAVDHostPool + " -ResourceGroupName " + strWVDRG + " -Name " + adchkvms + " -ErrorAction Continue};"
                End If

                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteAD = "True" Then
                    ADsrvtext = ADsrvtext + "if ($ADComputer=Get-ADComputer -Identity " + VMScriptName + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};"
                End If

                If labelVSSJoinType.Text = "Entra ID" And DeleteEntra = "True" Then
                    myEntraAuthToken = myEntraAuthToken + "if($devID=(Get-MgDevice -ErrorAction Continue | Where-Object {$_.DisplayName -eq '" + VMScriptName + "'}).id) {remove-mgdevice -DeviceId $devID -ErrorAction Continue};"
                End If

                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing Then
                    ' LCase makes the check case-insensitive, so "True" or "TRUE" also adds the
                    ' removal of the DNS A record.
                    If LCase(DeleteADDNS) = "true" Then
                        myADProxytext = myADProxytext + "if ($ADComputer=Get-ADComputer -Identity " + VMScriptName + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};Remove-DnsServerResourceRecord -ZoneName " + DomainName + " -Name " + VMScriptName + " -RRType A -Force -ErrorAction SilentlyContinue;"
                    Else
                        myADProxytext = myADProxytext + "if ($ADComputer=Get-ADComputer -Identity " + VMScriptName + " -ErrorAction Continue) {$ComputerFQDN=$ADComputer.DistinguishedName;Remove-ADObject -Identity $ComputerFQDN -Recursive -Confirm:$False -ErrorAction Continue};"
                    End If
                End If
            Next

            stopworker()
            ' Cleanup jobs are queued only when at least one instance was listed. Comparing
            ' VSSCapacityVal.Text > 0 converts the text to a number, so non-numeric text throws
            ' into the catch below.
            If PSresultList.Count > 0 Then
                If VSSWVDHostPool.Text <> "N/A" And VSSCapacityVal.Text > 0 Then
                    ' The braces turn the accumulated text into a script block literal for
                    ' start-job -scriptblock.
                    myAVDHostVMstext = "{" + myAVDHostVMstext + "}"
                    PS2.AddScript("start-job -name DeleteAVDSessionHosts:" + myAVDHostPool + " -scriptblock " + myAVDHostVMstext)
                End If
                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteAD = "True" And VSSCapacityVal.Text > 0 Then
                    ADsrvtext = "{" + ADsrvtext + "}"
                    PS2.AddScript("start-job -name DeleteADComputer:" + DomainName + " -scriptblock " + ADsrvtext)
                End If

                If labelVSSJoinType.Text = "Entra ID" And DeleteEntra = "True" And VSSCapacityVal.Text > 0 Then
                    myEntraAuthToken = "{" + myEntraAuthToken + "}"
                    PS2.AddScript("start-job -name DeleteEntraDevice:'" + strtenantName.Replace(" ", "") + "' -scriptblock " + myEntraAuthToken)
                End If

                If VSSJoinADOrgUnit.Text <> "N/A" And DeleteADProxy <> Nothing And VSSCapacityVal.Text > 0 Then
                    Dim myADProxyvar As Object
                    ' The inner block runs on the proxy VM: the removals, then a delta sync cycle,
                    ' then a write-host marker made from getticks() and the scale set name. The
                    ' outer block passes that block as -SourceScript to Set-AzVMRunCommand, run
                    ' asynchronously on the VM named DeleteADProxyName.
                    myADProxyvar = "{" + myADProxytext + "Start-ADSyncSyncCycle -PolicyType Delta;write-host delete" + getticks() + ":" + scalename + "};"
                    myADProxyvar = "{Set-AzVMRunCommand -ErrorAction Continue -AsyncExecution -RunCommandName RunPowerShellScript -VMName " + DeleteADProxyName + " -ResourceGroupName " + DeleteADProxyRG + " -Location " + DeleteADProxyLoc + " -SourceScript " + myADProxyvar + "}"
                    PS2.AddScript("start-job -name DeleteAdProxy:'" + DomainName + "' -scriptblock " + myADProxyvar)
                End If
            End If

            Dim deletevm1 As String
            ' deletevm1 starts as Nothing, and VB string concatenation treats it as an empty
            ' string.
            deletevm1 = deletevm1 + "remove-azvmss -VMScaleSetName " + scalename + " -ResourceGroupName " + strSSRG + " -force;"
            deletevm1 = "{" + deletevm1 + "}"

            ' The scale set deletion is queued last, in the same PS2 Invoke as the cleanup jobs.
            ' Start-job returns without waiting, so the form does not block on any of these jobs.
            PS2.AddScript("start-job -name DeleteScaleSet:" + scalename + " -scriptblock " + deletevm1)
            PS2.Invoke()
            PS2.Commands.Clear()
            ' The tree is disabled while the deleted node is removed and the selection moves to
            ' ssnode.
            AZTreeView.Enabled = False

            AZTreeView.SelectedNode.Remove()
            AZTreeView.SelectedNode = ssnode
            AZTreeView.Enabled = True
        Catch ex As Exception
            PS2.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        ' The shared result fields are cleared, and after a one-second pause RefreshJobs runs with
        ' currentnode set to ssnode.
        PSresults = Nothing
        results = Nothing
        Thread.Sleep(1000)
        currentnode = ssnode
        RefreshJobs()
    End Sub

    ''' <summary>
    ''' Each of the four flags is only ever 0 or 1, so a sum over 3 means all four character classes
    ''' appeared. "Abc123" sums to 3 and gives "False"; "Abc12!" sums to 4 and gives "True". An
    ''' empty pwd gives "False".
    ''' </summary>
    Public Function Complexpwd(pwd As String)
        Dim isComplex As String = "False"
        Dim Uppercase, LowerCase, Digits, Special As Integer
        For Each digit As Char In pwd
            If Regex.IsMatch(digit, "[A-Z]") Then
                Uppercase = 1
            End If
            If Regex.IsMatch(digit, "[a-z]") Then
                LowerCase = 1
            End If
            If Regex.IsMatch(digit, "[0-9]") Then
                Digits = 1
            End If
            ' Only the characters in this class count as special, so a space or a double quote
            ' does not set the flag.
            If Regex.IsMatch(digit, "[-'!#$%&()*,./:;?@^_`{|}~+<=>]") Then
                Special = 1
            End If
        Next
        If (Uppercase + LowerCase + Digits + Special) > 3 Then
            isComplex = "True"
        End If
        ' pwd is passed by value, so this clears only the local copy and not the caller's
        ' variable.
        pwd = Nothing

        Return isComplex

    End Function
#End Region

End Class
