' Fills the form's detail panels whenever a node in the Azure tree is selected. The node's Tag
' picks the resource kind: virtual machine, configuration, snapshot, managed image, automation
' account, scale set, service principal, managed identity, compute gallery, gallery image
' definition or gallery image version. The node's Name supplies the resource name. Each branch
' resets its panel's labels to N/A, runs a chain of Az cmdlet scripts through PS using AddScript,
' Invoke and Commands.Clear, copies members of the returned PSObjects into labels and grids, then
' shows its panel. Later queries in a branch reuse ids or names read by earlier ones, so the query
' order inside each branch matters. A loading panel and a wait cursor cover the whole run and are
' undone at the end.
Imports System.Windows.Forms
Imports System.Management.Automation
Imports System.Management.Automation.Runspaces
Imports System
Imports System.IO
Imports Azure
Imports Azure.Identity
Imports Azure.Core
Imports System.Security.Cryptography.X509Certificates
Imports System.Text.RegularExpressions
Imports System.Net


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Does all of its loading inside this one handler, branch by branch, before returning. A tag
    ''' that matches no Case runs none of the branches, so only the loading panel is shown and then
    ''' sent back by the tail of the handler.
    ''' </summary>
    Private Sub AZTreeView_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles AZTreeView.AfterSelect
        Dim strselectedname As Object
        Dim strselectedtag As Object
        Dim strSubID As String
        Dim strAVDHostPool As String
        Dim strADDomainName As String
        Dim strEntraDNSSuffix As String
        Dim strOrchMode As String
        Dim strimageid As String
        Dim strid As String
        Dim strJoinAD As String
        ' CheckTokens is called before any script is queued, so every query in the chosen branch
        ' runs after it has returned.
        CheckTokens()
        ' Every detail panel is hidden behind the loading panel first, so nothing from the
        ' previous selection stays on screen. Each branch makes only its own panel visible again
        ' once its queries are done, and the tail of the handler clears this status text and sends
        ' BasePanel back.
        BaseStatus.Text = "Loading data"
        BasePanel.BringToFront()
        BasePanel.Visible = True
        VMPanel.Visible = False
        ConfigPanel.Visible = False
        SnapshotPanel.Visible = False
        ImagePanel.Visible = False
        VSSPanel.Visible = False
        AutoMatePanel.Visible = False
        ServPrincePanel.Visible = False
        RBACPanel.Visible = False
        AZCGPanel.Visible = False
        AZCGIDPanel.Visible = False
        AZCGIVPanel.Visible = False
        UMIPanel.Visible = False
        ' Commands.Clear is called here and after every Invoke below, so each Invoke runs only the
        ' scripts added since the previous clear. Without it, a later query would also rerun the
        ' earlier ones and return their objects mixed in with its own.
        PS.Commands.Clear()

        ' When the selected node's Tag or Name is empty, the value is taken from aznode instead.
        ' For example, a node whose Tag is an empty string takes its resource kind from aznode.
        ' Both values are used as strings: the tag drives the Select Case, and the name becomes
        ' the -Name argument of most cmdlets below.
        If AZTreeView.SelectedNode.Tag.ToString.Length > 0 Then
            strselectedtag = AZTreeView.SelectedNode.Tag.ToString()
        Else
            strselectedtag = aznode.Tag.ToString()

        End If
        If AZTreeView.SelectedNode.Name.Length > 0 Then
            strselectedname = AZTreeView.SelectedNode.Name
        Else
            strselectedname = aznode.Name
        End If
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' Every branch follows the same shape: reset its labels to N/A, switch on On Error Resume
        ' Next, run its queries in order, fill the controls, switch error trapping off with On
        ' Error GoTo 0, and show its panel.
        Select Case strselectedtag
            'case 1: VM
            Case "VM"


                ' Resets every label whose name starts with VM, so a field that a failed or empty
                ' query never reaches shows N/A rather than the previous VM's value. StartsWith
                ' here is case-sensitive, so lower-case names such as vmlabelCachingVal and
                ' vmdisksizeval keep their old text until they are overwritten below.
                For Each lbl As Label In VMPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("VM") Then
                        lbl.Text = "N/A"
                    End If
                Next
                ' Under On Error Resume Next, a runtime error skips only the statement that raised
                ' it. Such errors include indexing results(0) on an empty result, or calling
                ' ToString on a null member value. The rest of the branch then keeps filling
                ' labels.
                On Error Resume Next
                ' The first query uses -Status so that PowerState and the OS name and version are
                ' present. The second script projects everything into one flat object whose
                ' property names the lines below read. PSObject member lookup ignores case, which
                ' is why "vmsize" finds the VMSize property.
                PS.AddScript("$vm=Get-Azvm -name " & strselectedname & " -status | select *")
                PS.AddScript("New-Object PSObject -Property @{ID=$vm.ID; Name=$vm.Name; ProvisioningState=$vm.ProvisioningState; ResourceGroupName=$vm.ResourceGroupName; Location=$vm.Location;TimeCreated=$vm.TimeCreated;VMSize=$vm.HardwareProfile.VmSize;OSVersion=$vm.OSVersion;OSNAme=$VM.OSNAme;hypervgeneration=$vm.hypervgeneration;PowerState=$vm.Powerstate}")

                results = PS.Invoke()
                PS.Commands.Clear()
                VMNameVal.Text = results(0).Members.Item("Name").Value.ToString()
                VMProvstateVal.Text = results(0).Members.Item("ProvisioningState").Value.ToString()
                ' Succeeded is shown in green; any other provisioning state, including an empty
                ' one, is shown in orange. The same colour rule is used for every provisioning
                ' label in this handler.
                If results(0).Members.Item("ProvisioningState").Value.ToString = "Succeeded" Then
                    VMProvstateVal.ForeColor = Drawing.Color.Green
                Else
                    VMProvstateVal.ForeColor = Drawing.Color.Orange
                End If
                VMPowerVal.Text = results(0).Members.Item("PowerState").Value.ToString()
                VMRGVal.Text = results(0).Members.Item("ResourceGroupName").Value.ToString()
                VMLocVal.Text = results(0).Members.Item("Location").Value.ToString()
                VMTimeCreatedVal.Text = results(0).Members.Item("TimeCreated").Value.ToString()
                VMIDVal.Text = results(0).Members.Item("ID").Value.ToString()
                If results(0).Members.Item("OSVersion").Value Then
                    VMOSVersionVal.Text = results(0).Members.Item("OSVersion").Value.ToString()
                End If
                If results(0).Members.Item("OSName").Value Then
                    VMOSNameVal.Text = results(0).Members.Item("OSName").Value.ToString()
                End If
                VMGenVal.Text = results(0).Members.Item("hypervgeneration").Value.ToString
                VMSizeVal.Text = results(0).Members.Item("vmsize").Value.ToString()
                ' A second Get-AzVM without -Status supplies the security, storage and network
                ' profile fields, which are flattened into another object. Its NicID feeds the
                ' network interface lookup further down, so this query must run before that one.
                PS.AddScript("$vm=Get-Azvm -name " & strselectedname & " | select *")
                PS.AddScript("New-Object PSObject -Property @{SecurityType=$vm.SecurityProfile.securitytype;DiskName=$vm.StorageProfile.OsDisk.name;OSType=$vm.StorageProfile.osdisk.ostype;disksizegb=$vm.StorageProfile.OsDisk.DiskSizeGB;Caching=$vm.StorageProfile.OsDisk.Caching;StorageAccountType=$vm.StorageProfile.OsDisk.ManagedDisk.StorageAccountType;DiskID=$vm.StorageProfile.OsDisk.ManagedDisk.id;NicID=$vm.NetworkProfile.NetworkInterfaces.id;DiskControllerType=$vm.StorageProfile.DiskControllerType}")

                results = PS.Invoke()
                PS.Commands.Clear()

                ' Only the presence of a security type is tested. A null value is shown as
                ' Standard, and any non-null value is shown as TrustedLaunch, whatever the actual
                ' value is.
                If results(0).Members.Item("SecurityType").Value = Nothing Then
                    vmlabelSectypeVal.Text = "Standard"
                Else
                    vmlabelSectypeVal.Text = "TrustedLaunch"
                End If

                VMOSDiskVal.Text = results(0).Members.Item("diskname").Value.ToString
                VMOSTypeVal.Text = results(0).Members.Item("ostype").Value.ToString()
                If results(0).Members.Item("disksizegb").Value <> Nothing Then
                    vmdisksizeval.Text = results(0).Members.Item("disksizegb").Value.ToString
                End If
                vmlabelCachingVal.Text = results(0).Members.Item("caching").Value.ToString()
                VMOSDiskVal.Text = results(0).Members.Item("diskname").Value.ToString
                VMOSTypeVal.Text = results(0).Members.Item("ostype").Value.ToString()
                If results(0).Members.Item("disksizegb").Value <> Nothing Then
                    vmdisksizeval.Text = results(0).Members.Item("disksizegb").Value.ToString
                End If
                If results(0).Members.Item("StorageAccountType").Value <> Nothing Then
                    VMLabelStorageType.Text = results(0).Members.Item("StorageAccountType").Value.ToString()
                End If

                ' IsNothing tests the member entry itself, not its Value. So SCSI is shown only
                ' when the object has no DiskControllerType property at all.
                If IsNothing(results(0).Members.Item("DiskControllerType")) Then
                    VMLabelDiskController.Text = "SCSI"
                Else
                    VMLabelDiskController.Text = results(0).Members.Item("DiskControllerType").Value.ToString()
                End If


                vmlabelCachingVal.Text = results(0).Members.Item("caching").Value.ToString()
                VMDiskID.Text = results(0).Members.Item("DiskID").Value.ToString()
                ' A ReadOnly OS disk cache hides the start, stop, snapshot, restore and
                ' create-image actions. Any other caching value, for example ReadWrite, shows all
                ' five.
                If results(0).Members.Item("caching").Value.ToString = "ReadOnly" Then
                    StartVM.Visible = False
                    StopVM.Visible = False
                    TakeSnapshot.Visible = False
                    RestoreSnapshot.Visible = False
                    CreateImage.Visible = False
                Else
                    StartVM.Visible = True
                    StopVM.Visible = True
                    TakeSnapshot.Visible = True
                    RestoreSnapshot.Visible = True
                    CreateImage.Visible = True
                End If
                ' The interface is looked up by the resource id taken from the second projection,
                ' so this call depends on that query having run. IP holds the private addresses of
                ' the interface's IP configurations.
                PS.AddScript("$nic=Get-AzNetworkInterface -ResourceId " & results(0).Members.Item("NICID").Value.ToString)
                PS.AddScript("New-Object PSObject -Property @{Name=$nic.Name; MACAddress=$nic.MacAddress;IP=$nic.IpConfigurations.privateipaddress}")

                results = PS.Invoke()
                PS.Commands.Clear()
                VMIPVal.Text = results(0).Members.Item("IP").Value.ToString
                VMNicNameVal.Text = results(0).Members.Item("Name").Value.ToString
                VMMacAddressVal.Text = results(0).Members.Item("MACAddress").Value.ToString
                results = Nothing
                ' Extensions are read from the VM in strMasterRG, not from the resource group
                ' shown above. Each returned extension object is then examined by its name.
                PS.AddScript("get-azvm -name " & strselectedname & " -resourcegroupname " & strMasterRG & " | select -ExpandProperty Extensions")
                results = PS.Invoke
                PS.Commands.Clear()

                For Each result As PSObject In results

                    strJoinAD = result.Members.Item("name").Value.ToString()
                    ' Only the JoinAD and AVDTurbo extensions feed the domain labels. They store
                    ' the same three facts (user, domain and OU) under different setting keys.
                    ' When both are present, whichever is enumerated later overwrites the labels.
                    Select Case strJoinAD
                        Case "JoinAD"
                            For Each item In result.Members.Item("Settings").Value
                                ' Each setting item is turned into text and split on colons. For
                                ' example, the text "OU": "Servers" gives sp(0) equal to "OU" with
                                ' its quotes, and sp(1) equal to "Servers" once it is trimmed and
                                ' its quotes removed. Only sp(1) is kept, so a value that itself
                                ' contains a colon is cut at that colon.
                                Dim sp() As String = Split(item.ToString(), ":")
                                Select Case sp(0)
                                    Case """User"""
                                        VMDomainUser.Text = sp(1).ToString.Trim().Replace("""", "")
                                    Case """Name"""

                                        VMDomainName.Text = sp(1).ToString.Trim().Replace("""", "")
                                    Case """OUPath"""
                                        VMDomainOU.Text = sp(1).ToString.Trim().Replace("""", "")
                                End Select
                            Next
                        Case "AVDTurbo"

                            ' The AVDTurbo settings are parsed in the same colon-split way as
                            ' JoinAD, but under its own keys ADAdmin, ADDomain and OU.
                            For Each item In result.Members.Item("Settings").Value
                                Dim sp() As String = Split(item.ToString(), ":")
                                Select Case sp(0)
                                    Case """ADAdmin"""
                                        VMDomainUser.Text = sp(1).ToString.Trim().Replace("""", "")
                                    Case """ADDomain"""

                                        VMDomainName.Text = sp(1).ToString.Trim().Replace("""", "")
                                    Case """OU"""
                                        VMDomainOU.Text = sp(1).ToString.Trim().Replace("""", "")
                                End Select
                            Next
                    End Select
                Next
                results = Nothing
                On Error GoTo 0
                ' The VM panel is shown only after all four queries, so it appears already filled
                ' rather than updating field by field.
                VMPanel.Visible = True
                VMPanel.BringToFront()

            'case 2: Configuration
            Case "Azure"
                ' The configuration node runs no query. It only reveals the subscription labels
                ' and the configuration panel.
                LabSubName.Visible = True
                LabelSubscriptionName.Visible = True
                ConfigPanel.Visible = True
                ConfigPanel.BringToFront()
            'case 3: Snapshot
            Case "Snapshot"
                ' Labels with the Snap prefix are reset so that fields a failed query never
                ' reaches read N/A instead of the last snapshot's values.
                For Each lbl As Label In SnapshotPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("Snap") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                ' The snapshot is looked up by name without a resource group argument, and only
                ' the first returned object is displayed.
                PS.AddScript("Get-Azsnapshot -SnapshotName " & strselectedname)
                results = PS.Invoke()
                PS.Commands.Clear()

                SnapID.Text = results(0).Members.Item("ID").Value.ToString()
                SnapNameVal.Text = results(0).Members.Item("Name").Value.ToString()
                SnapStateVal.Text = results(0).Members.Item("ProvisioningState").Value.ToString()
                If results(0).Members.Item("ProvisioningState").Value.ToString = "Succeeded" Then
                    SnapStateVal.ForeColor = Drawing.Color.Green
                Else
                    SnapStateVal.ForeColor = Drawing.Color.Orange
                End If
                SnapRGVal.Text = results(0).Members.Item("ResourceGroupName").Value.ToString()
                SnapLocVal.Text = results(0).Members.Item("Location").Value.ToString()
                SnapTimeCreatedVal.Text = results(0).Members.Item("TimeCreated").Value.ToString()
                SnapOSTYpeVal.Text = results(0).Members.Item("ostype").Value.ToString()
                SnapDiskSizeVal.Text = results(0).Members.Item("disksizegb").Value.ToString()
                SnapGenVal.Text = results(0).Members.Item("HyperVGeneration").Value.ToString()
                ' The SKU is a nested object, so a second call expands it, and its Name gives the
                ' storage type shown in SnapStorageVal.
                PS.AddScript("Get-Azsnapshot -SnapshotName " & strselectedname & " | select -expandproperty sku")
                results = PS.Invoke()
                PS.Commands.Clear()
                SnapStorageVal.Text = results(0).Members.Item("Name").Value.ToString()
                results = Nothing
                On Error GoTo 0
                SnapshotPanel.Visible = True
                SnapshotPanel.BringToFront()
            'case4: Image
            Case "Image"
                ' Labels with the Image prefix are reset so that stale values from a previous
                ' image cannot remain after a failed query.
                For Each lbl As Label In ImagePanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("Image") Then
                        lbl.Text = "N/A"
                    End If
                Next

                On Error Resume Next
                ' As with snapshots, the image is found by name alone, and only results(0) is
                ' read.
                PS.AddScript("Get-AzImage -name " & strselectedname)
                results = PS.Invoke()
                PS.Commands.Clear()
                ImageNameVal.Text = results(0).Members.Item("Name").Value.ToString()


                ' strid keeps the image's resource id for the scale set search further down, after
                ' results has been replaced.
                strid = results(0).Members.Item("ID").Value.ToString()
                ImageID.Text = strid
                ImageRGVal.Text = results(0).Members.Item("ResourceGroupName").Value.ToString()
                ImageLocVal.Text = results(0).Members.Item("Location").Value.ToString()
                ImageGenVal.Text = results(0).Members.Item("hypervgeneration").Value.ToString
                ImageprovState.Text = results(0).Members.Item("ProvisioningState").Value.ToString()
                If ImageprovState.Text = "Succeeded" Then
                    ImageprovState.ForeColor = Drawing.Color.Green
                Else
                    ImageprovState.ForeColor = Drawing.Color.Orange
                End If
                ' The OS disk fields sit two levels down, so storageprofile and then osdisk are
                ' expanded in one pipeline. osstate fills both ImageOSStateVal and ImageStateVal.
                PS.AddScript("Get-AzImage -name " & strselectedname & " | select-object -expandproperty storageprofile | Select-Object -ExpandProperty osdisk")
                results = PS.Invoke()
                PS.Commands.Clear()
                ImageOSTypeVal.Text = results(0).Members.Item("ostype").Value.ToString()
                ImageOSStateVal.Text = results(0).Members.Item("osstate").Value.ToString()
                ImageSizeGBVal.Text = results(0).Members.Item("disksizegb").Value.ToString
                ImageCachingVal.Text = results(0).Members.Item("caching").Value.ToString
                ImageStateVal.Text = results(0).Members.Item("osstate").Value.ToString
                ImageStorageVal.Text = results(0).Members.Item("storageaccounttype").Value.ToString
                ' Lists every scale set in strSSRG whose image reference id equals this image's
                ' id, with one name per line. When nothing matches, the label is set to an empty
                ' value.
                PS.AddScript("get-azvmss -ResourceGroupName " & strSSRG & " | Where-Object {$_.VirtualMachineProfile.StorageProfile.ImageReference.id -eq '" & strid & "'}")
                results = PS.Invoke()
                PS.Commands.Clear()
                Dim strAssigned As String = Nothing
                For Each result As PSObject In results
                    strAssigned += result.Members.Item("Name").Value.ToString() & vbNewLine

                Next
                ImageAssigned.Text = strAssigned

                results = Nothing
                On Error GoTo 0
                ImagePanel.Visible = True
            'case 5: Automation account
            Case "AANode"

                ' Labels with the AutoAcc prefix are reset so that stale values from another
                ' automation account cannot remain after a failed query.
                For Each lbl As Label In AutoMatePanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("AutoAcc") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                ' The account is looked up by name within strSSRG, and its name, group, location
                ' and creation time come from the first result.
                PS.AddScript("Get-AzAutomationAccount -name " & strselectedname & " -ResourceGroupName " & strSSRG)
                results = PS.Invoke()
                PS.Commands.Clear()
                AutoAccName.Text = results(0).Members.Item("AutomationAccountName").Value.ToString()
                AutoAccRG.Text = results(0).Members.Item("ResourceGroupName").Value.ToString()
                AutoAccLoc.Text = results(0).Members.Item("Location").Value.ToString()
                AutoAccDateCreate.Text = results(0).Members.Item("CreationTime").Value.ToString()
                ' The account's managed identity is expanded to get its PrincipalId. That id is
                ' kept in strSubID and shown, and the role assignment query below uses it as
                ' -ObjectId, so the assignment query depends on this one.
                PS.AddScript("Get-AzAutomationAccount -name " & strselectedname & " -ResourceGroupName " & strSSRG & " | Select -ExpandProperty identity")

                results = PS.Invoke()
                PS.Commands.Clear()
                strSubID = results(0).Members.Item("PrincipalId").Value.ToString()
                AutoAccObjID.Text = strSubID
                PS.AddScript("Get-AzRoleAssignment -ObjectId " & strSubID)

                results = PS.Invoke()
                PS.Commands.Clear()
                Dim straasub As String = Nothing

                ' Each role assignment becomes a two-line block followed by a blank line. The
                ' resource group line shows only the last path segment of the scope: a scope of
                ' /subscriptions/s1/resourceGroups/rg1 gives rg1, while a subscription-level scope
                ' /subscriptions/s1 gives s1.
                For Each Result As PSObject In results
                    Dim splitscope As String = Result.Members.Item("Scope").Value.ToString.Split("/").Last

                    straasub = straasub & "Role: " & Result.Members.Item("RoleDefinitionName").Value.ToString & vbNewLine & "Resource Group: " & splitscope & vbNewLine & vbNewLine
                Next
                AutoAccRoles.Text = straasub
                results = Nothing
                PS.AddScript("Get-AzAutomationScheduledRunbook -AutomationAccountName " & strselectedname & " -ResourceGroupName " & strSSRG)

                Dim schedules = PS.Invoke()
                PS.Commands.Clear()

                ' The grid is rebuilt from scratch. AllowUserToAddRows is switched on so that the
                ' grid keeps its new-row placeholder at Rows(0) even after Clear, and that row is
                ' cloned as a template carrying the grid's column layout. Switching it off after
                ' the loop removes the placeholder again.
                AutoAccJobs.Rows.Clear()
                AutoAccJobs.AllowUserToAddRows = True
                For Each Result As PSObject In schedules
                    rowcollection = AutoAccJobs.Rows(0).Clone
                    rowcollection.cells(0).value = Result.Members.Item("JobScheduleId").Value.ToString
                    rowcollection.cells(1).value = Result.Members.Item("RunbookName").Value.ToString
                    Dim strSchedname As String = Result.Members.Item("ScheduleName").Value.ToString
                    rowcollection.cells(2).value = Result.Members.Item("ScheduleName").Value.ToString
                    ' For each schedule, the runbook's parameters are fetched by JobScheduleId as
                    ' a hashtable. Keys are compared through LCase, so HP or hp both fill column
                    ' 3, and SS or ss fill column 4. Any other parameter keys are ignored.
                    PS.AddScript("Get-AzAutomationScheduledRunbook -AutomationAccountName " & strselectedname & " -ResourceGroupName " & strSSRG & " -JobScheduleId " & Result.Members.Item("JobScheduleId").value.ToString & " | foreach Parameters")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    Dim params As Hashtable = results(0).ImmediateBaseObject
                    Dim enumerator = params.GetEnumerator()
                    While enumerator.MoveNext()
                        Dim keyvalue = enumerator.Current
                        Select Case LCase(keyvalue.key.ToString)
                            Case "hp"

                                rowcollection.cells(3).value = keyvalue.Value.ToString
                            Case "ss"
                                rowcollection.cells(4).value = keyvalue.Value.ToString
                        End Select
                    End While
                    ' The schedule is read again by its name to get the next run time. A null
                    ' NextRun is shown as Expired rather than left blank.
                    PS.AddScript("Get-AzAutomationSchedule -AutomationAccountName " & strselectedname & " -ResourceGroupName " & strSSRG & " -name '" & strSchedname & "' | select nextrun")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                    If results(0).Members.Item("NextRun").Value = Nothing Then
                        rowcollection.cells(5).value = "Expired"
                    Else
                        rowcollection.cells(5).value = results(0).Members.Item("NextRun").Value.ToString()
                    End If

                    AutoAccJobs.Rows.Add(rowcollection)
                Next
                AutoAccJobs.AllowUserToAddRows = False
                ' The grid's height is the header height plus one row height per schedule, so
                ' every row shows without scrolling. For example, a 23 pixel header, 22 pixel rows
                ' and 3 schedules give 23 + 22 * 3 = 89 pixels.
                Dim rowheight = AutoAccJobs.Rows(0).Height
                Dim rowCount = schedules.Count()
                AutoAccJobs.Height = AutoAccJobs.ColumnHeadersHeight + rowheight * rowCount
                results = Nothing
                ' The runbook list supplies each runbook's name and state. Each runbook is then
                ' fetched again by name because its Description is read from that single-runbook
                ' result.
                PS.AddScript("Get-AzAutomationRunbook -ResourceGroupName " & strSSRG & " -AutomationAccountName " & strselectedname)
                results = PS.Invoke()
                PS.Commands.Clear()
                AutoAccRunBooks.Rows.Clear()
                AutoAccRunBooks.AllowUserToAddRows = True
                For Each Result As PSObject In results
                    rowcollection = AutoAccRunBooks.Rows(0).Clone
                    rowcollection.cells(0).value = Result.Members.Item("Name").Value.ToString
                    rowcollection.cells(1).value = Result.Members.Item("State").Value.ToString
                    PS.AddScript("Get-AzAutomationRunbook -ResourceGroupName " & strSSRG & " -AutomationAccountName " & strselectedname & " -Name '" & Result.Members.Item("Name").Value.ToString & "'")
                    Dim job = PS.Invoke()
                    PS.Commands.Clear()
                    rowcollection.cells(2).value = job(0).Members.Item("Description").Value.ToString
                    AutoAccRunBooks.Rows.Add(rowcollection)
                Next
                AutoAccRunBooks.AllowUserToAddRows = False
                ' The runbook grid is sized with the same rule as the schedule grid, using the
                ' number of runbooks returned.
                rowheight = AutoAccRunBooks.Rows(0).Height
                rowCount = results.Count()
                AutoAccRunBooks.Height = AutoAccRunBooks.ColumnHeadersHeight + rowheight * rowCount

                results = Nothing
                On Error GoTo 0
                AutoMatePanel.Visible = True
                AutoMatePanel.BringToFront()
            Case "ScaleSet"

                ' Labels with the VSS prefix are reset, including VSSWVDHostPool. A scale set with
                ' no host pool therefore keeps N/A there, which the instance grid checks later.
                For Each lbl As Label In VSSPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("VSS") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                ' The scale set is read from strSSRG and flattened into plain objects, so the code
                ' below can read nested profile values by simple member names.
                PS.AddScript("$vms=Get-Azvmss -vmscalesetname " & strselectedname & " -resourcegroupname " & strSSRG)
                ' If the profile has an extension list, the object carries the settings of the
                ' AVDTurbo and JoinAD extensions, plus the name of any extension whose name starts
                ' with JoinAVD-. Otherwise those fields are null and HOSTPOOL is an empty string.
                ' Both branches define the same property names, so the VB code can read every
                ' member without checking which branch ran.
                PS.AddScript("if($vms.VirtualMachineProfile.ExtensionProfile) {foreach ($s in $vms) {" &
                             "New-Object PSObject -Property @{ID=$vms.ID; Name = $vms.Name; ProvisioningState = $vms.ProvisioningState; ResourceGroupName = $vms.ResourceGroupName; Location=$vms.Location ; TimeCreated=$vms.TimeCreated; OrchestrationMode=$vms.OrchestrationMode; VMSize=$vms.sku.name ; Capacity=$vms.sku.capacity ; UpgradePolicy=$vms.UpgradePolicy.Mode;DiskControllerType=$vms.VirtualMachineProfile.StorageProfile.DiskControllerType;" &
                             "Caching=$vms.VirtualMachineProfile.StorageProfile.OsDisk.Caching;DiskSizeGB=$vms.VirtualMachineProfile.StorageProfile.OsDisk.DiskSizeGB;Placement=$vms.VirtualMachineProfile.StorageProfile.OsDisk.diffdisksettings.placement;StorageAccountType=$vms.VirtualMachineProfile.StorageProfile.OsDisk.ManagedDisk.storageaccounttype;SubnetID=$vms.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations.ipconfigurations.Subnet.id; " &
                             "ComputerNamePrefix=$vms.VirtualMachineProfile.OSProfile.ComputerNamePrefix  ;Publisher=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Publisher; Offer=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Offer; SKU=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Sku;SKUVersion=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Version; " &
                             "ImageID=$VMS.VirtualMachineProfile.StorageProfile.ImageReference.Id;SecType=$vms.VirtualMachineProfile.SecurityProfile.SecurityType;" &
                             "Profileupdated=$vms.VirtualMachineProfile.TimeCreated;" &
                             "XLNIC=$vms.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations[0].EnableAcceleratedNetworking;" &
                             "HOSTPOOL=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['HostPool'].value;AVDLOGONS=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['AVDLogons'].value; " &
                             "ENTRADNSSUFFIX=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['EntraDNSSuffix'].value; " &
                             "ADDOMAIN=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['ADDomain'].value; OU=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['OU'].value; " &
                             "ADAdmin=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'AVDTurbo'].Settings['ADAdmin'].value; " &
                             "JoinADDomain=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'JoinAD'].Settings['Name'].value; JoinADOU=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'JoinAD'].Settings['OUPath'].value; JoinADAdmin=$vms.VirtualMachineProfile.ExtensionProfile.Extensions[$_.Name -eq 'JoinAD'].Settings['User'].value; " &
                             "JoinAVDHostPool=($vms.VirtualMachineProfile.ExtensionProfile.Extensions | Where-Object {$_.Name -like 'JoinAVD-*'}).name}}} else {foreach ($s in $vms) {" &
                             "New-Object PSObject -Property @{ID=$vms.ID; Name = $vms.Name; ProvisioningState = $vms.ProvisioningState; ResourceGroupName = $vms.ResourceGroupName; Location=$vms.Location ; TimeCreated=$vms.TimeCreated; OrchestrationMode=$vms.OrchestrationMode; VMSize=$vms.sku.name ; Capacity=$vms.sku.capacity ; UpgradePolicy=$vms.UpgradePolicy.Mode;DiskControllerType=$vms.VirtualMachineProfile.StorageProfile.DiskControllerType;" &
                             "Caching=$vms.VirtualMachineProfile.StorageProfile.OsDisk.Caching;DiskSizeGB=$vms.VirtualMachineProfile.StorageProfile.OsDisk.DiskSizeGB;Placement=$vms.VirtualMachineProfile.StorageProfile.OsDisk.diffdisksettings.placement;StorageAccountType=$vms.VirtualMachineProfile.StorageProfile.OsDisk.ManagedDisk.storageaccounttype;SubnetID=$vms.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations.ipconfigurations.Subnet.id; " &
                             "ComputerNamePrefix=$vms.VirtualMachineProfile.OSProfile.ComputerNamePrefix  ;Publisher=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Publisher; Offer=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Offer; SKU=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Sku;SKUVersion=$vms.VirtualMachineProfile.StorageProfile.ImageReference.Version; " &
                             "ImageID=$VMS.VirtualMachineProfile.StorageProfile.ImageReference.Id;SecType=$vms.VirtualMachineProfile.SecurityProfile.SecurityType;" &
                             "Profileupdated=$vms.VirtualMachineProfile.TimeCreated;" &
                             "XLNIC=$vms.VirtualMachineProfile.NetworkProfile.NetworkInterfaceConfigurations[0].EnableAcceleratedNetworking;" &
                             "HOSTPOOL='';ENTRADNSSUFFIX=$null;ADDOMAIN=$null;OU=$null;ADAdmin=$null;JoinADDomain=$null;JoinADOU=$null;JoinADAdmin=$null;JoinAVDHostPool=$null}}}")

                results = PS.Invoke()
                PS.Commands.Clear()
                'availabilityset
                SSWVD.Visible = False
                Dim _strImageOSState As String
                Dim strImageType As String
                Dim strpubfeed As String

                ' Each pass writes the same set of labels, so if more than one object comes back,
                ' the last one's values stay on screen. The subnet lookup after the loop uses
                ' results(0).
                For Each result As PSObject In results
                    strOrchMode = result.Members.Item("OrchestrationMode").Value.ToString
                    VSSOrchMode.Text = strOrchMode
                    VMSSID.Text = result.Members.Item("ID").Value.ToString
                    VSSProfileUpdated.Text = result.Members.Item("ProfileUpdated").Value.ToString
                    VSSNameVal.Text = result.Members.Item("Name").Value.ToString
                    VSSProvStateVal.Text = result.Members.Item("ProvisioningState").Value.ToString

                    If result.Members.Item("ProvisioningState").Value.ToString() = "Succeeded" Then
                        VSSProvStateVal.ForeColor = Drawing.Color.Green
                    Else
                        VSSProvStateVal.ForeColor = Drawing.Color.Orange
                    End If

                    VSSRGVal.Text = result.Members.Item("ResourceGroupName").Value.ToString
                    VSSLocVal.Text = result.Members.Item("Location").Value.ToString
                    VSSCreatedVal.Text = result.Members.Item("TimeCreated").Value.ToString
                    VSSVMSizeVal.Text = result.Members.Item("VMSize").Value.ToString()
                    VSSCapacityVal.Text = result.Members.Item("Capacity").Value.ToString()
                    ' The Capacity text is compared with 0 after VB converts it to a number. A
                    ' capacity of "0" hides the power and operations menus, and "2" shows them.
                    If result.Members.Item("Capacity").Value.ToString() > 0 Then
                        SSPower.Visible = True
                        SSOps.Visible = True
                    Else
                        SSPower.Visible = False
                        SSOps.Visible = False
                    End If
                    VSSUpdateVal.Text = result.Members.Item("UpgradePolicy").Value.ToString
                    VSSDiskController.Text = result.Members.Item("DiskControllerType").Value.ToString
                    VSSCachingVal.Text = result.Members.Item("Caching").Value.ToString
                    VSSSizeGBVal.Text = result.Members.Item("DiskSizeGB").Value.ToString
                    ' ReadOnly caching also shows the diff disk placement and hides the
                    ' per-instance start and stop menu items. The caching text is checked again
                    ' after the loop to set the panel buttons.
                    If result.Members.Item("Caching").Value.ToString() = "ReadOnly" Then
                        VSSCacheLocVal.Text = result.Members.Item("Placement").Value.ToString()
                        StartVMToolStripMenuItem.Visible = False
                        StopVMToolStripMenuItem.Visible = False
                        SSStartAll.Visible = False
                    Else
                        StartVMToolStripMenuItem.Visible = True
                        StopVMToolStripMenuItem.Visible = True
                        SSStopAll.Visible = False
                    End If
                    VSSDiskStorageVal.Text = result.Members.Item("StorageAccountType").Value.ToString()
                    If result.Members.Item("ComputerNamePrefix").Value Then
                        VSSVMNamePrefixVal.Text = result.Members.Item("ComputerNamePrefix").Value.ToString()
                    End If
                    ' The security type is shown as returned when present, and Standard when it is
                    ' empty.
                    If result.Members.Item("SecType").Value Then
                        VSSSecType.Text = result.Members.Item("SecType").Value
                    Else
                        VSSSecType.Text = "Standard"
                    End If
                    VSSXLNIC.Text = result.Members.Item("XLNIC").Value
                    ' The join fields start as workgroup defaults, and the checks below may
                    ' overwrite them in this order: the AVDTurbo AD domain, the Entra DNS suffix,
                    ' the host pool, and the JoinAD domain. When several are present, the later
                    ' check's labels win. For example, JoinAD settings replace the AVDTurbo
                    ' domain, user and OU.
                    labelVSSJoinType.Text = "WorkGroup"
                    labelVSSJoinDomain.Text = "Domain Name"
                    labelVSSJoinUser.Text = "AD User"
                    VSSJoinADOrgUnit.Visible = True
                    VSSGenWVDToken.Enabled = False

                    ' strADDomainName is kept because the instance grid later builds AD session
                    ' host names from it.
                    If result.Members.Item("ADDomain").Value <> Nothing Then
                        strADDomainName = result.Members.Item("ADDomain").Value.ToString.Trim.Replace("""", "")
                        VSSJoinADDomainName.Text = strADDomainName
                        VSSJoinADDomainUser.Text = result.Members.Item("ADAdmin").Value.ToString.Trim.Replace("""", "")
                        VSSJoinADOrgUnit.Text = result.Members.Item("OU").Value.ToString.Trim.Replace("""", "")
                        labelVSSJoinType.Text = "Active Directory"
                        labelVSSJoinDomain.Text = "Domain Name"
                        labelVSSJoinOU.Visible = True

                    End If

                    ' For an Entra join, the domain label shows the tenant name from
                    ' strtenantname, and the user label is reused to show the DNS suffix. The OU
                    ' label and value are hidden.
                    If result.Members.Item("EntraDNSSuffix").Value <> Nothing Then
                        strEntraDNSSuffix = result.Members.Item("EntraDNSSuffix").Value.ToString.Trim.Replace("""", "")

                        labelVSSJoinType.Text = "Entra ID"
                        labelVSSJoinDomain.Text = "Tenant"
                        VSSJoinADDomainName.Text = strtenantname
                        VSSJoinADDomainUser.Text = strEntraDNSSuffix
                        labelVSSJoinUser.Text = "DNS Suffix"
                        labelVSSJoinOU.Visible = False
                        VSSJoinADOrgUnit.Visible = False
                    End If


                    ' A host pool from AVDTurbo enables token generation, and its registration
                    ' info in strWVDRG supplies the token expiry. The SSWVD menu is shown only
                    ' when the scale set has at least one instance.
                    If result.Members.Item("HostPool").Value <> Nothing Then
                        strAVDHostPool = result.Members.Item("HostPool").Value.ToString.Trim.Replace("""", "")
                        VSSWVDHostPool.Text = strAVDHostPool
                        VSSDisableAVDLogons.Text = result.Members.Item("AVDLogons").Value
                        VSSGenWVDToken.Enabled = True
                        If result.Members.Item("Capacity").Value.ToString() > 0 Then
                            SSWVD.Visible = True
                        End If
                        PS.AddScript("Get-AzWvdRegistrationInfo -ResourceGroupName " & strWVDRG & " -HostPoolName " & VSSWVDHostPool.Text)
                        Dim newtoken = PS.Invoke()
                        PS.Commands.Clear()
                        VSSAVDTokenExpiry.Text = newtoken(0).Members.Item("ExpirationTime").Value.ToString()
                    End If
                    If result.Members.Item("JoinADDomain").Value <> Nothing Then
                        Dim strADDomain As String = result.Members.Item("JoinADDomain").Value
                        strADDomainName = strADDomain
                        VSSJoinADDomainName.Text = strADDomain
                        VSSJoinADOrgUnit.Text = result.Members.Item("JoinADOU").Value
                        VSSJoinADDomainUser.Text = result.Members.Item("JoinADAdmin").Value
                        labelVSSJoinType.Text = "Active Directory"
                        labelVSSJoinDomain.Text = "Domain Name"
                        labelVSSJoinOU.Visible = True
                    End If
                    ' The JoinAVD extension name carries the pool name after its first hyphen:
                    ' "JoinAVD-pool1" gives pool1. A pool name containing its own hyphen is cut
                    ' there, so "JoinAVD-pool-a" gives pool. The registration info is then read
                    ' the same way as above.
                    If result.Members.Item("JoinAVDHostPool").Value <> Nothing Then
                        Dim strWVD As String = result.Members.Item("JoinAVDHostPool").Value
                        Dim strPool() As String = Split(strWVD, "-")
                        strAVDHostPool = strPool(1).ToString
                        VSSWVDHostPool.Text = strAVDHostPool
                        VSSGenWVDToken.Enabled = True
                        If result.Members.Item("Capacity").Value.ToString() > 0 Then
                            SSWVD.Visible = True
                        End If
                        PS.AddScript("Get-AzWvdRegistrationInfo -ResourceGroupName " & strWVDRG & " -HostPoolName " & VSSWVDHostPool.Text)
                        Dim newtoken = PS.Invoke()
                        PS.Commands.Clear()
                        VSSAVDTokenExpiry.Text = newtoken(0).Members.Item("ExpirationTime").Value.ToString()
                    End If
                    ' The image fields are hidden and the colour is reset to black before the
                    ' image source is worked out, so the values from a previous scale set do not
                    ' carry over.
                    VSSVMImageOsState.Visible = False
                    VSSIMGallery.Visible = False
                    VSSVMImageOsState.ForeColor = System.Drawing.Color.Black
                    ' A non-empty ImageID means a custom image. get-azresource on that id returns
                    ' its Type: Microsoft.Compute/images is treated as a managed image, and
                    ' anything else as a compute gallery image. strimageid keeps the id for the
                    ' per-instance model check below.
                    If result.Members.Item("IMAGEID").Value Then
                        Dim strimgid As String = result.Members.Item("ImageID").Value.ToString()
                        strimageid = strimgid
                        PS.AddScript("get-azresource -Id " & strimgid & " -ApiVersion 2025-04-01")
                        Dim strImageDetails = PS.Invoke()
                        PS.Commands.Clear()
                        Dim strImageSub = strImageDetails(0).Members.Item("ResourceGroupName").Value
                        If strImageDetails(0).Members.Item("Type").Value.ToString() = "Microsoft.Compute/images" Then
                            VMSSIMAGEID.Text = strimgid
                            VSSVMImageID.Text = strImageDetails(0).Members.Item("Name").Value.ToString()
                            VSImageVal.Text = "Managed Image"
                            ' For a managed image, the OS state is read from the raw resource
                            ' properties by expanding storageprofile and then osdisk.
                            PS.AddScript("get-azresource -ResourceId " & strimgid & " -ApiVersion 2025-04-01 | select -ExpandProperty properties | select -ExpandProperty storageprofile | select -ExpandProperty osdisk | select osstate")
                            strImageDetails = PS.Invoke()
                            PS.Commands.Clear()
                            _strImageOSState = strImageDetails(0).Members.Item("OsState").Value
                            VSSVMImageOsState.Text = _strImageOSState
                            VSSVMImageOsState.Visible = True

                        Else
                            VSImageVal.Text = "Compute Gallery"
                            VMSSIMAGEID.Text = strimgid
                            ' The gallery image version's ParentResource is split on slashes. For
                            ' "galleries/g1/images/def1", index 1 is the gallery g1 and index 3 is
                            ' the definition def1, and these name the definition queried next. The
                            ' image's resource group supplies -ResourceGroupName.
                            strImageType = strImageDetails(0).Members.Item("ParentResource").Value
                            Dim strtypes() As String = strImageType.Split("/")

                            VSSIMGallery.Text = strtypes(1)
                            VSSIMGallery.Visible = True
                            VSSVMImageID.Text = strImageDetails(0).Members.Item("Name").Value.ToString()
                            PS.AddScript("get-azgalleryimagedefinition -ResourceGroupName " & strImageSub & " -GalleryName " & strtypes(1) & " -Name " & strtypes(3))
                            strImageDetails = PS.Invoke()
                            PS.Commands.Clear()
                            VSSVMImageOsState.Text = strImageDetails(0).Members.Item("OsState").Value.ToString()
                            ' The definition's identifier is a nested object, so a second call
                            ' expands it to get the publisher, offer and SKU.
                            PS.AddScript("get-azgalleryimagedefinition -ResourceGroupName " & strImageSub & " -GalleryName " & strtypes(1) & " -Name " & strtypes(3) & " | select -ExpandProperty identifier")
                            strImageDetails = PS.Invoke()
                            PS.Commands.Clear()
                            VSSIMPublisher.Text = strImageDetails(0).Members.Item("Publisher").Value
                            VSSIMOffer.Text = strImageDetails(0).Members.Item("Offer").Value
                            VSSIMSKU.Text = strImageDetails(0).Members.Item("SKU").Value
                            VSSVMImageOsState.Visible = True

                        End If
                    Else
                        ' For a marketplace image, the publisher, offer and SKU come straight from
                        ' the image reference, and VSSVMImageID shows the referenced version.
                        VSSIMPublisher.Text = result.Members.Item("Publisher").Value.ToString()
                        VSSIMOffer.Text = result.Members.Item("Offer").Value.ToString()
                        VSSIMSKU.Text = result.Members.Item("SKU").Value.ToString()
                        VSImageVal.Text = "Azure Gallery"
                        VSSVMImageID.Text = result.Members.Item("SKUVersion").Value.ToString()
                        VSSVMImageOsState.Text = "N/A"
                        VSSVMImageOsState.Visible = False
                        ' Lists the versions for this publisher, offer and SKU at strLocation and
                        ' keeps only the last entry, which is then shown as the latest version.
                        PS.AddScript("Get-AzVMImage -PublisherName " & VSSIMPublisher.Text & " -Location " & strLocation & " -offer " & VSSIMOffer.Text & " -skus " & VSSIMSKU.Text & " | select -Last 1")
                        Dim strpubver = PS.Invoke()
                        PS.Commands.Clear()
                        strpubfeed = strpubver(0).Members.Item("Version").Value.ToString
                        VSSVMImageOsState.Text = "Latest: " & strpubfeed
                        VSSVMImageOsState.Visible = True
                        ' The deployed version and the latest version are compared as strings. Red
                        ' means the deployed version sorts before the latest one, and green covers
                        ' equal or later.
                        If VSSVMImageID.Text < strpubfeed Then
                            VSSVMImageOsState.ForeColor = System.Drawing.Color.Red
                        Else
                            VSSVMImageOsState.ForeColor = System.Drawing.Color.Green
                        End If
                        strpubver = Nothing
                    End If


                Next
                ' Once the loop has finished, the caching text sets the panel's start and stop
                ' buttons. ReadOnly hides all four buttons, ReadWrite shows all four, and any
                ' other value leaves them as they were.
                Select Case VSSCachingVal.Text
                    Case "ReadOnly"
                        StartVM.Visible = False
                        StopVM.Visible = False
                        SSStartAll.Visible = False
                        SSStopAll.Visible = False
                    Case "ReadWrite"
                        StartVM.Visible = True
                        StopVM.Visible = True
                        SSStartAll.Visible = True
                        SSStopAll.Visible = True
                End Select
                ' The subnet id from the first scale set object is resolved to the subnet's name
                ' and its first address prefix.
                Dim strSubnetID As String = results(0).Members.Item("SubnetID").Value.ToString
                VSSSubnetIDVAL.Text = strSubnetID
                results = Nothing
                PS.AddScript("Get-AzVirtualNetworkSubnetConfig -ResourceId " & strSubnetID)
                results = PS.Invoke()
                PS.Commands.Clear()
                VSSSubnetNameVal.Text = results(0).Members.Item("Name").Value.ToString
                VSSSUbnetVal.Text = results(0).Members.Item("AddressPrefix").Value(0).ToString()
                results = Nothing

                ' The instance grid is emptied and collapsed to its header before instances load,
                ' so an empty result shows only the column headers.
                VSSInstanceGridView.RowsDefaultCellStyle.BackColor = Color.White
                VSSInstanceGridView.Rows.Clear()
                VSSInstanceGridView.Height = VSSInstanceGridView.ColumnHeadersHeight

                Dim dateconv = Format(CType(VSSProfileUpdated.Text, Date), "yyyyMMddHHmm")
                'VSS VM instance gridview
                If strOrchMode = "Uniform" Then
                    PS.AddScript("$vms=Get-AzVmssVM -ResourceGroupName " & strSSRG & " -VMScaleSetName " & strselectedname & " -instanceview | where-object {$_.ProvisioningState -ne 'Deleting'} | select -First 5")
                    PS.AddScript("foreach ($s in $vms) {" & "New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.instanceid; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize; LatestModelApplied = $s.LatestModelApplied;ImageID=$s.StorageProfile.ImageReference.ID;ExactVersion=$s.StorageProfile.ImageReference.ExactVersion; PowerState=($s.InstanceView.Statuses | Where-Object {$_.code -like 'PowerState*'}).displaystatus}}")
                Else
                    PS.AddScript("$vms=get-azvm -ResourceGroupName " & strSSRG & " -status | Where-Object {$_.VirtualMachineScaleSet.Id -eq '" & VMSSID.Text & "'} | where-object {$_.ProvisioningState -ne 'Deleting'} | select -First 5")
                    PS.AddScript("foreach ($s in $vms) {" & "New-Object PSObject -Property @{Name = $s.Name; InstanceID = $s.Name; ComputerName = $s.OSProfile.ComputerName; ProvisioningState = $s.ProvisioningState; VMSize = $s.HardwareProfile.VmSize;  PowerState=$s.PowerState; ImageID=$s.StorageProfile.ImageReference.ID; ExactVersion=$s.StorageProfile.ImageReference.ExactVersion}}")


                End If
                results = PS.Invoke()
                PS.Commands.Clear()

                If results.Count = 0 Then

                Else
                    ' The WVD columns and menu are hidden first, and each row below turns them
                    ' back on only while a host pool is known.
                    WVDStatus.Visible = False
                    LogonsEnabled.Visible = False
                    SessionCount.Visible = False
                    SSVMWVD.Visible = False

                    VSSInstanceGridView.Rows.Clear()
                    VSSInstanceGridView.AllowUserToAddRows = True


                    For Each result As PSObject In results

                        ' Deleting instances are skipped again here as well as in the query, so no
                        ' row is built for them.
                        If result.Members.Item("ProvisioningState").Value <> "Deleting" Then
                            rowcollection = VSSInstanceGridView.Rows(0).Clone
                            rowcollection.cells(0).value = result.Members.Item("InstanceID").Value.ToString
                            Dim strCompName As String
                            ' When ComputerName is missing, the instance name is used with
                            ' underscores removed, so "ss_1" becomes ss1. This same name is used
                            ' for the session host lookup below.
                            If result.Members.Item("ComputerName").Value <> Nothing Then
                                strCompName = result.Members.Item("ComputerName").Value.ToString
                                rowcollection.cells(1).value = strCompName
                            Else
                                strCompName = result.Members.Item("Name").Value.ToString.Replace("_", "")
                                rowcollection.cells(1).value = strCompName
                            End If
                            ' The power state cell is white for "VM running" and orange for any
                            ' other displayed state.
                            If result.Members.Item("PowerState").Value Then

                                rowcollection.cells(2).value = result.Members.Item("PowerState").Value.ToString

                                If rowcollection.cells(2).Value = "VM running" Then
                                    rowcollection.cells(2).Style.BackColor = Color.White
                                Else
                                    rowcollection.cells(2).Style.BackColor = Color.Orange
                                End If
                            End If


                            rowcollection.cells(3).value = result.Members.Item("ProvisioningState").Value.ToString
                            If rowcollection.cells(3).Value = "Succeeded" Then
                                rowcollection.cells(3).Style.BackColor = Color.White
                            Else
                                rowcollection.cells(3).Style.BackColor = Color.Orange
                            End If

                            rowcollection.cells(4).value = result.Members.Item("Name").Value.ToString
                            rowcollection.cells(5).value = result.Members.Item("VMSize").Value.ToString
                            'lestmodel applied test
                            If strOrchMode = "Uniform" Then
                                rowcollection.cells(6).value = result.Members.Item("LatestModelApplied").Value.ToString
                                SSReImageAll.Visible = True
                                SSVMReimage.Visible = True
                            Else
                                Select Case VSImageVal.Text
                                    Case "Azure Gallery"
                                        If VSSVMImageID.Text = result.Members.Item("ExactVersion").Value.ToString Then
                                            rowcollection.cells(6).value = "True"
                                        Else
                                            rowcollection.cells(6).value = "False"
                                        End If
                                    Case Else
                                        If result.Members.Item("ImageID").Value = strimageid Then
                                            rowcollection.cells(6).value = "True"
                                        Else
                                            rowcollection.cells(6).value = "False"
                                        End If


                                End Select

                            End If
                            ' The model cell is green only for the text "True", and red for
                            ' "False" or anything else.
                            If rowcollection.cells(6).Value = "True" Then
                                rowcollection.cells(6).Style.BackColor = Color.Green

                            Else
                                rowcollection.cells(6).Style.BackColor = Color.Red

                            End If
                            ' The host pool label still reads N/A unless one of the host pool
                            ' checks above set it. So the session host columns are filled only for
                            ' scale sets joined to a pool.
                            If VSSWVDHostPool.Text <> "N/A" Then
                                WVDStatus.Visible = True
                                LogonsEnabled.Visible = True
                                SessionCount.Visible = True
                                SSVMWVD.Visible = True
                                Dim strsessionName As String = Nothing
                                ' The session host name depends on the join type. Entra-joined
                                ' hosts use the bare computer name, while AD-joined hosts add the
                                ' domain, so vm1 in domain dom becomes vm1.dom.
                                If labelVSSJoinType.Text = "Entra ID" Then
                                    strsessionName = strCompName

                                    PS.AddScript("Get-AzWvdSessionHost -ResourceGroupName " & strWVDRG & " -HostPoolName " & VSSWVDHostPool.Text & "  -Name " & strsessionName)

                                Else
                                    strsessionName = strCompName & "." & strADDomainName
                                    PS.AddScript("Get-AzWvdSessionHost -ResourceGroupName " & strWVDRG & " -HostPoolName " & VSSWVDHostPool.Text & "  -Name " & strsessionName)

                                End If

                                rowcollection.cells(7).Style.BackColor = Color.White
                                rowcollection.cells(8).Style.BackColor = Color.White
                                Dim wvdhosts = PS.Invoke()
                                PS.Commands.Clear()

                                ' For each session host returned, Available shows green and
                                ' Unavailable red. NeedsAssistance shows orange and reveals the
                                ' reset-agent action, and any other status is orange.
                                For Each wvdhost As PSObject In wvdhosts

                                    rowcollection.cells(7).Style.BackColor = Color.White
                                    rowcollection.cells(7).value = wvdhost.Members.Item("Status").Value.ToString()
                                    WVDResetAgent.Visible = False
                                    Select Case rowcollection.cells(7).value
                                        Case "Available"
                                            rowcollection.cells(7).Style.BackColor = Color.Green
                                        Case "Unavailable"
                                            rowcollection.cells(7).Style.BackColor = Color.Red
                                        Case "NeedsAssistance"
                                            WVDResetAgent.Visible = True
                                            rowcollection.cells(7).Style.BackColor = Color.Orange
                                        Case Else
                                            rowcollection.cells(7).Style.BackColor = Color.Orange
                                    End Select

                                    ' AllowNewSession True shows green, False shows orange, and
                                    ' any other value shows white.
                                    rowcollection.cells(8).value = wvdhost.Members.Item("AllowNewSession").Value.ToString()
                                    Select Case rowcollection.cells(8).value
                                        Case "True"
                                            rowcollection.cells(8).Style.BackColor = Color.Green


                                        Case "False"
                                            rowcollection.cells(8).Style.BackColor = Color.Orange

                                        Case Else
                                            rowcollection.cells(8).Style.BackColor = Color.White
                                    End Select

                                    rowcollection.cells(9).value = wvdhost.Members.Item("Session").Value.ToString()

                                    ' Session host names come back as pool/host, so index 1 of the
                                    ' split keeps only the host part.
                                    rowcollection.cells(10).value = Split(wvdhost.Members.Item("Name").Value.ToString, "/")(1)

                                Next
                                wvdhosts = Nothing

                            Else
                                WVDStatus.Visible = False
                                LogonsEnabled.Visible = False
                                SessionCount.Visible = False
                                SSVMWVD.Visible = False

                            End If

                            VSSInstanceGridView.Rows.Add(rowcollection)
                        End If

                    Next
                End If
                ' The grid is sized as header plus rows, as for the other grids. Rows(0) is
                ' deselected so that no instance appears selected after loading.
                Dim rowheight = VSSInstanceGridView.Rows(0).Height
                Dim rowCount = results.Count()
                VSSInstanceGridView.Height = VSSInstanceGridView.ColumnHeadersHeight + rowheight * rowCount
                VSSInstanceGridView.AllowUserToAddRows = False
                VSSInstanceGridView.Rows(0).Selected = False

                results = Nothing
                On Error GoTo 0
                VSSPanel.Visible = True
                VSSPanel.BringToFront()
            ' Labels with the ServP prefix are reset. The service principal and the application
            ' are then both looked up by the same fixed display name.
            Case "ServPrinceNode"
                For Each lbl As Label In ServPrincePanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("ServP") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                PS.AddScript("Get-AzADServicePrincipal -DisplayName AVD-Join")
                results = PS.Invoke()
                PS.Commands.Clear()
                ' servpidv, strAVDJoinID and strAVDJoinAppID are not declared in this handler, so
                ' the values stored in them remain after it returns. servpidv is the principal id
                ' used for the role query below.
                servpidv = results(0).Members.Item("ID").Value.ToString()
                ServPID.Text = servpidv

                PS.AddScript("Get-AzADApplication -DisplayName AVD-Join")
                results = PS.Invoke()
                PS.Commands.Clear()
                strAVDJoinID = results(0).Members.Item("ID").Value
                ServPObjectID.Text = strAVDJoinID
                ServPName.Text = results(0).Members.Item("DisplayName").Value
                ServPCreated.Text = results(0).Members.Item("CreatedDateTime").Value
                strAVDJoinAppID = results(0).Members.Item("AppID").Value
                ServPAppID.Text = strAVDJoinAppID
                ' Role assignments are listed for the service principal's id, not for the
                ' application's id.
                PS.AddScript("Get-AzRoleAssignment -ObjectId " & servpidv)

                results = PS.Invoke()
                PS.Commands.Clear()
                Dim strSPRBAC As String = Nothing
                Dim numrows As Integer = 0
                ServPRoles.Clear()
                For Each Result As PSObject In results
                    Dim splitscope As String = Result.Members.Item("Scope").Value.ToString.Split("/").Last

                    strSPRBAC = strSPRBAC & "Role: " & Result.Members.Item("RoleDefinitionName").Value.ToString & vbNewLine & "Resource Group: " & splitscope & vbNewLine & vbNewLine
                    ' Each role adds 48 pixels of height, capped at 300. For example, 4 roles give
                    ' 192, and 7 roles give 336, which is capped to 300. With no roles the height
                    ' becomes 0.
                    numrows += 48
                Next
                If numrows < 300 Then
                    ServPRoles.Height = numrows
                Else
                    ServPRoles.Height = 300
                End If
                ServPRoles.Text = strSPRBAC
                results = Nothing

                ' Federated credentials belong to the application object, so the application's id
                ' is used here. Each entry adds 64 pixels, with the same 300 pixel cap.
                PS.AddScript("Get-AzADAppFederatedCredential -ApplicationObjectId " & strAVDJoinID)

                results = PS.Invoke()
                PS.Commands.Clear()
                numrows = 0
                ServPFedCreds.Text = ""
                For Each Result As PSObject In results


                    ServPFedCreds.Text = ServPFedCreds.Text & "Name: " & Result.Members.Item("Name").Value.ToString & vbNewLine & "ID: " & Result.Members.Item("ID").Value.ToString & vbNewLine & "Subject: " & Result.Members.Item("Subject").Value.ToString & vbNewLine & vbNewLine
                    numrows += 64
                Next
                If numrows < 300 Then
                    ServPFedCreds.Height = numrows
                Else
                    ServPFedCreds.Height = 300
                End If

                results = Nothing
                On Error GoTo 0
                ServPrincePanel.Visible = True
                ServPrincePanel.BringToFront()
            ' Labels with the UMI prefix are reset. The identity is then read by a fixed name in
            ' strSSRG, and its principal id and resource id are kept in form-level fields.
            Case "MINode"
                For Each lbl As Label In UMIPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("UMI") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                PS.AddScript("Get-AzUserAssignedIdentity -Name 'AVDManage' -ResourceGroupName " & strSSRG)
                results = PS.Invoke()
                PS.Commands.Clear()
                strUMIsubject = results(0).Members.Item("PrincipalID").Value.ToString()

                UMIObjectID.Text = strUMIsubject
                strUMIResourceID = results(0).Members.Item("ID").Value.ToString()
                UMIAppID.Text = results(0).Members.Item("ClientID").Value
                UMIName.Text = results(0).Members.Item("Name").Value
                UMIID.Text = strUMIResourceID

                results = Nothing
                ' Finds the scale sets in strSSRG whose user-assigned identity keys include this
                ' identity's resource id. Each name adds 16 pixels of height, capped at 300.
                PS.AddScript("(get-azvmss -ResourceGroupName " & strSSRG & " | Where-Object {$_.identity.UserAssignedIdentities.keys -contains '" & strUMIResourceID & "'}) | select name")

                results = PS.Invoke()
                PS.Commands.Clear()
                Dim strVMSS As String = Nothing
                Dim numrows As Integer = 0
                UMIScaleSets.Clear()
                For Each Result As PSObject In results

                    strVMSS = strVMSS & Result.Members.Item("Name").Value.ToString & vbNewLine
                    numrows += 16
                Next
                UMIScaleSets.Text = strVMSS

                If numrows < 300 Then
                    UMIScaleSets.Height = numrows
                Else
                    UMIScaleSets.Height = 300
                End If
                results = Nothing
                On Error GoTo 0
                UMIPanel.Visible = True
                UMIPanel.BringToFront()
            ' Labels with the LabelAZ prefix are reset. The gallery is read from strMasterRG, and
            ' its name label is taken from the node rather than from the query.
            Case "AZCG"
                For Each lbl As Label In AZCGPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("LabelAZ") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next

                PS.AddScript("Get-AzGallery -Name " & strselectedname & " -ResourceGroupName " & strMasterRG)
                results = PS.Invoke()
                PS.Commands.Clear()

                LabelAzCGName.Text = strselectedname
                LabelAzCGRG.Text = results(0).Members.Item("ResourceGroupName").Value
                LabelAzCGLoc.Text = results(0).Members.Item("Location").Value
                LabelAzCGProv.Text = results(0).Members.Item("ProvisioningState").Value
                LabelAzCGID.Text = results(0).Members.Item("ID").Value
                If LabelAzCGProv.Text = "Succeeded" Then
                    LabelAzCGProv.ForeColor = Drawing.Color.Green
                Else
                    LabelAzCGProv.ForeColor = Drawing.Color.Orange
                End If

                results = Nothing
                On Error GoTo 0
                AZCGPanel.Visible = True
                AZCGPanel.BringToFront()
            ' The parent node's text is used as the gallery name, so this relies on definition
            ' nodes sitting directly under their gallery node.
            Case "AZID"

                Dim strAZIDParent As String = AZTreeView.SelectedNode.Parent.Text
                For Each lbl As Label In AZCGIDPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("LabelAZ") Then
                        lbl.Text = "N/A"
                    End If
                Next
                On Error Resume Next
                PS.AddScript("Get-AzGalleryImageDefinition -Name " & strselectedname & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZIDParent)

                results = PS.Invoke()
                PS.Commands.Clear()
                LabelAZCGIDName.Text = strselectedname
                GALLIDID.Text = results(0).Members.Item("ID").Value
                LabelAZCGIDRG.Text = results(0).Members.Item("ResourceGroupName").Value
                LabelAZCGIDLoc.Text = results(0).Members.Item("Location").Value
                LabelAZCGIDOSType.Text = results(0).Members.Item("OSType").Value.ToString
                LabelAZCGIDOSState.Text = results(0).Members.Item("OSState").Value.ToString
                LabelAZCGIDGen.Text = results(0).Members.Item("HyperVGeneration").Value
                LabelAZCGIDProv.Text = results(0).Members.Item("ProvisioningState").Value
                If LabelAZCGIDProv.Text = "Succeeded" Then
                    LabelAZCGIDProv.ForeColor = Drawing.Color.Green
                Else
                    LabelAZCGIDProv.ForeColor = Drawing.Color.Orange
                End If
                results = Nothing
                PS.AddScript("Get-AzGalleryImageDefinition -Name " & strselectedname & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZIDParent & " | select -ExpandProperty identifier")
                results = PS.Invoke()
                PS.Commands.Clear()
                LabelAZCGIDPub.Text = results(0).Members.Item("Publisher").Value.ToString
                LabelAZCGIDoff.Text = results(0).Members.Item("Offer").Value.ToString
                LabelAZCGIDsku.Text = results(0).Members.Item("SKU").Value.ToString
                results = Nothing
                ' Only the SecurityType feature is used. A value of None is shown as Standard, and
                ' any other value is shown as returned.
                PS.AddScript("Get-AzGalleryImageDefinition -Name " & strselectedname & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZIDParent & " | select -ExpandProperty Features")
                results = PS.Invoke()
                PS.Commands.Clear()
                For Each Result As PSObject In results
                    If Result.Members.Item("Name").Value = "SecurityType" Then
                        If Result.Members.Item("Value").Value = "None" Then
                            LabelAZCGIDSecType.Text = "Standard"
                        Else
                            LabelAZCGIDSecType.Text = Result.Members.Item("Value").Value
                        End If
                    End If
                Next
                results = Nothing
                On Error GoTo 0
                AZCGIDPanel.Visible = True
                AZCGIDPanel.BringToFront()
            ' A version node's parent gives the image definition name and its grandparent gives
            ' the gallery name, so the tree's nesting supplies all three names for every query
            ' here.
            Case "AZIV"

                Dim strAZIDParent As String = AZTreeView.SelectedNode.Parent.Text
                Dim strAZCGParent As String = AZTreeView.SelectedNode.Parent.Parent.Text
                For Each lbl As Label In AZCGIVPanel.Controls.OfType(Of Label)()

                    If lbl.Name.StartsWith("LabelAZ") Then
                        lbl.Text = "N/A"
                    End If
                Next
                LabelAZCGIVASS.Text = ""
                PS.AddScript("Get-AzGalleryImageVersion -GalleryImageVersionName " & strselectedname & " -GalleryImageDefinitionName " & strAZIDParent & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZCGParent)

                results = PS.Invoke()
                PS.Commands.Clear()
                On Error Resume Next
                LabelAZCGIVName.Text = strselectedname
                GALLIVID.Text = results(0).Members.Item("ID").Value
                LabelAZCGIVRG.Text = results(0).Members.Item("ResourceGroupName").Value
                LabelAZCGIVloc.Text = results(0).Members.Item("Location").Value
                LabelAZCGIVProv.Text = results(0).Members.Item("ProvisioningState").Value
                If LabelAZCGIVProv.Text = "Succeeded" Then
                    LabelAZCGIVProv.ForeColor = Drawing.Color.Green
                Else
                    LabelAZCGIVProv.ForeColor = Drawing.Color.Orange
                End If
                results = Nothing
                PS.AddScript("Get-AzGalleryImageVersion -GalleryImageVersionName " & strselectedname & " -GalleryImageDefinitionName " & strAZIDParent & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZCGParent & " | select -ExpandProperty storageprofile | select -ExpandProperty source")

                results = PS.Invoke()
                PS.Commands.Clear()
                ' Only the last segment of the source VM's resource id, the VM name, is shown.
                Dim strSourceVM = results(0).Members.Item("VirtualMachineId").Value
                LabelAZCGIVSrcVM.Text = Split(CStr(strSourceVM), "/").Last

                results = Nothing
                PS.AddScript("Get-AzGalleryImageVersion -GalleryImageVersionName " & strselectedname & " -GalleryImageDefinitionName " & strAZIDParent & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZCGParent & " | select -ExpandProperty publishingprofile")
                results = PS.Invoke()
                PS.Commands.Clear()
                LabelAZCGIVDate.Text = results(0).Members.Item("PublishedDate").Value.ToString()

                results = Nothing
                PS.AddScript("Get-AzGalleryImageVersion -GalleryImageVersionName " & strselectedname & " -GalleryImageDefinitionName " & strAZIDParent & " -ResourceGroupName " & strMasterRG & " -GalleryName " & strAZCGParent & " | select -ExpandProperty publishingprofile | select -ExpandProperty targetregions")

                results = PS.Invoke()
                PS.Commands.Clear()
                ' Each target region adds one line of region, storage type and replica count, plus
                ' 32 pixels of height capped at 300. For example, 3 regions give 96 pixels.
                Dim strvar = "Region - Storage Account - Replica Count" & vbCrLf
                Dim numrows As Integer = 0
                For Each Result As PSObject In results

                    strvar = strvar + Result.Members.Item("Name").Value + " - " + Result.Members.Item("StorageAccountType").Value + " - " + Result.Members.Item("RegionalReplicaCount").Value.ToString + vbNewLine
                    numrows += 32
                Next
                LabelAZCGIVRegions.Text = strvar
                If numrows > 300 Then
                    LabelAZCGIVRegions.Height = 300
                Else
                    LabelAZCGIVRegions.Height = numrows
                End If

                results = Nothing
                Dim strIVID As String = GALLIVID.Text
                ' Lists the scale sets in strSSRG whose image reference id equals this version's
                ' id, with one name per line.
                PS.AddScript("get-azvmss -ResourceGroupName " & strSSRG & " | Where-Object {$_.VirtualMachineProfile.StorageProfile.ImageReference.id -eq '" & strIVID & "'}")
                results = PS.Invoke()
                PS.Commands.Clear()
                Dim strAssigned As String = Nothing
                For Each result As PSObject In results
                    strAssigned += result.Members.Item("Name").Value.ToString() & vbNewLine

                Next
                LabelAZCGIVASS.Text = strAssigned
                results = Nothing
                On Error GoTo 0
                AZCGIVPanel.Visible = True
                AZCGIVPanel.BringToFront()
        End Select

        ' Runs after whichever branch was taken: the results are released, a collection is forced
        ' with any error ignored, and then the status text, the loading panel and the cursor are
        ' restored.
        results = Nothing
        On Error Resume Next
        GC.Collect()
        On Error GoTo 0
        BaseStatus.Text = ""
        BasePanel.SendToBack()
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class
