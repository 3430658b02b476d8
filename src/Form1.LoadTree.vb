' Rebuilds the Azure tree view from scratch by running Az PowerShell cmdlets one at a time through
' the shared PS pipeline, turning each result set held in the shared results field into TreeNodes.
' It first disables the tree, hides the detail panels and remembers the selected node. It then
' builds an "Azure" root with a service principals branch, a branch for resource group strSSRG
' holding automation accounts and scale sets, and a branch for strMasterRG holding galleries (only
' when LicValid is "True"), VMs, snapshots and images. Each query sits in its own Try, so one
' failing cmdlet shows a message and loading continues with the next section. At the end the tree
' is expanded, the earlier selection is restored by name, and the load time is recorded.
Imports System.Management.Automation
Imports System.Collections.ObjectModel


Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Declared without a return type, so it returns Object; the only explicit result is 0 at the
    ''' end.
    ''' </summary>
    Function LoadTree()

        CheckTokens()
        ' Keeps the user from selecting nodes or opening their context menus while nodes are
        ' removed and rebuilt; re-enabled only at the end.
        AZTreeView.Enabled = False

        Try
            ' Drops any commands still queued on the shared pipeline so the first query below does
            ' not run behind leftovers; an exception here is ignored.
            PS.Commands.Clear()
        Catch ex As Exception

        End Try

        ' Only the base status panel stays visible, so no detail panel for a node about to be
        ' rebuilt is left on screen.
        BaseStatus.Text = "Loading Data"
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

        Try
            ' Remembered so the same node can be reselected by Name after the rebuild; if reading
            ' the selection throws, the previous root node is used instead.
            currentnode = AZTreeView.SelectedNode
        Catch ex As Exception
            currentnode = aznode
        End Try


        For Each node As TreeNode In AZTreeView.Nodes
            node.Remove()
        Next

        ' Later code finds this node with AZTreeView.Nodes("Azure"), which looks it up by Name, so
        ' the Name must stay "Azure".
        aznode = New TreeNode("Azure")
        aznode.Text = "Azure"
        aznode.Name = "Azure"
        aznode.Tag = "Azure"
        aznode.ImageIndex = 0
        aznode.SelectedImageIndex = 0
        aznode.ContextMenuStrip = AzureMenuStrip
        AZTreeView.Nodes.Add(aznode)

        BaseStatus.Text = "Loading Service Principals"

        ' Parent for both the AVD-Join application nodes and the AVDManage managed identity node
        ' added below.
        Dim ServicePNode = New TreeNode("ServicePrincipals")
        ServicePNode.Text = "Service Principals"
        ServicePNode.Name = "ServicePrincipals"
        ServicePNode.Tag = "ServicePrincipals"
        ServicePNode.ImageIndex = 13
        ServicePNode.SelectedImageIndex = 13
        ServicePNode.ContextMenuStrip = ServPContextMenu
        AZTreeView.Nodes("Azure").Nodes.Add(ServicePNode)

        Try
            ' Each returned PSObject is read by property name through Members.Item, so a missing
            ' property such as Displayname would throw and land in the Catch.
            PS.AddScript("Get-AzADApplication -DisplayName AVD-Join")
            results = PS.Invoke()
            PS.Commands.Clear()
            Dim result As PSObject
            For Each result In results
                Dim SPNode As New TreeNode("ServPrinceNode")
                SPNode.Text = result.Members.Item("Displayname").Value
                SPNode.Name = result.Members.Item("Displayname").Value
                SPNode.Tag = "ServPrinceNode"
                SPNode.ImageIndex = 13
                SPNode.SelectedImageIndex = 13
                SPNode.ContextMenuStrip = ServPrinceContextMenu
                ServicePNode.Nodes.Add(SPNode)
            Next result
            ' With no matching application, the create item is shown, the delete item hidden and
            ' both stored IDs cleared. Otherwise only the first result's Id and AppId are kept.
            ' For example, two applications named AVD-Join give two nodes, but only the first
            ' one's IDs.
            If results.Count = 0 Then
                ServPCreate.Visible = True
                DeleteWVDJoin.Visible = False
                strAVDJoinID = ""
                strAVDJoinAppID = ""
            Else
                strAVDJoinID = results.Item(0).Members.Item("Id").Value.ToString
                strAVDJoinAppID = results.Item(0).Members.Item("AppId").Value.ToString
                ServPCreate.Visible = False
                DeleteWVDJoin.Visible = True
                UMICreate.Visible = True
            End If
            results = Nothing
        Catch ex As Exception
            ' On failure the pipeline is cleared so the next AddCommand starts from an empty
            ' command list, and loading goes on after the message.
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        Try
            ' Looks up the identity named AVDManage in resource group strSSRG using typed
            ' parameters rather than a script string.
            PS.AddCommand("Get-AzUserAssignedIdentity").AddParameter("Name", "AVDManage").AddParameter("ResourceGroupName", strSSRG)
            results = PS.Invoke()
            PS.Commands.Clear()
            Dim result As PSObject
            For Each result In results
                Dim SPNode As New TreeNode("MINode")
                SPNode.Text = result.Members.Item("Name").Value
                SPNode.Name = result.Members.Item("Name").Value
                SPNode.Tag = "MINode"
                SPNode.ImageIndex = 18
                SPNode.SelectedImageIndex = 18
                SPNode.ContextMenuStrip = UMIContextMenu
                ServicePNode.Nodes.Add(SPNode)
            Next result
            ' This block must run after the application block, because a found identity overrides
            ' the menu flags set there. With both present, ServPCreate, DeleteWVDJoin and
            ' UMICreate all end up hidden. With no identity, the flags from the application block
            ' stand.
            If results.Count > 0 Then
                UMICreate.Visible = False
                strUMIsubject = results.Item(0).Members.Item("PrincipalID").Value.ToString
                strUMIResourceID = results.Item(0).Members.Item("ID").Value.ToString
                ServPCreate.Visible = False
                DeleteWVDJoin.Visible = False
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        ' Resource-group node uses strSSRG for text, name and tag and gets no context menu.
        MSSnode = New TreeNode("MSSNode")
        MSSnode.Text = strSSRG
        MSSnode.Name = strSSRG
        MSSnode.Tag = strSSRG
        MSSnode.ImageIndex = 11
        MSSnode.SelectedImageIndex = 11
        AZTreeView.Nodes("Azure").Nodes.Add(MSSnode)

        autonode = New TreeNode("AutoNode")
        autonode.Text = "Automation"
        autonode.Name = "AutoNode"
        autonode.Tag = "AutoNode"
        autonode.ImageIndex = 12
        autonode.SelectedImageIndex = 12
        autonode.ContextMenuStrip = AutoContextStrip
        MSSnode.Nodes.Add(autonode)

        BaseStatus.Text = "Loading Automation Accounts"
        Try
            PS.AddCommand("Get-AzAutomationAccount").AddParameter("ResourceGroupName", strSSRG)
            results = PS.Invoke()
            PS.Commands.Clear()
            ' Each account found hides CreateNewAutoAcc and shows SSNewTask. With zero accounts,
            ' neither item is touched here, so both keep their earlier visibility.
            For Each result In results
                Dim accountNode As New TreeNode("AANode")
                accountNode.Text = result.Members.Item("AutomationAccountName").Value
                accountNode.Name = result.Members.Item("AutomationAccountName").Value
                accountNode.Tag = "AANode"
                accountNode.ImageIndex = 12
                accountNode.SelectedImageIndex = 12
                autonode.Nodes.Add(accountNode)
                accountNode.ContextMenuStrip = AutoNodeMenuStrip
                CreateNewAutoAcc.Visible = False
                SSNewTask.Visible = True
            Next
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        BaseStatus.Text = "Loading Scale Sets"
        ssnode = New TreeNode("ScaleSets")
        ssnode.Text = "Scale Sets"
        ssnode.Name = "ScaleSets"
        ssnode.Tag = "ScaleSets"
        ssnode.ImageIndex = 6
        ssnode.SelectedImageIndex = 6
        ssnode.ContextMenuStrip = VSSContextMenu
        MSSnode.Nodes.Add(ssnode)

        Try
            ' Pipes Get-AzVMss into Sort-Object so the scale sets are added in Name order.
            PS.AddCommand("Get-AzVMss").AddParameter("ResourceGroupName", strSSRG).AddCommand("Sort-Object").AddParameter("Property", "Name")
            results = PS.Invoke()
            PS.Commands.Clear()
            For Each result In results
                ' Scale sets still being deleted are skipped. Of those added, Flexible
                ' orchestration mode is drawn blue and any other mode black.
                If result.Members.Item("ProvisioningState").Value <> "Deleting" Then
                    Dim ScaleSetnode As New TreeNode("ScaleSet")
                    ScaleSetnode.Text = result.Members.Item("Name").Value
                    ScaleSetnode.Name = result.Members.Item("Name").Value
                    ScaleSetnode.Tag = "ScaleSet"
                    ScaleSetnode.ImageIndex = 6
                    ScaleSetnode.SelectedImageIndex = 6
                    ssnode.Nodes.Add(ScaleSetnode)
                    ScaleSetnode.ContextMenuStrip = SSContextMenu
                    If result.Members.Item("OrchestrationMode").Value = "Flexible" Then
                        ScaleSetnode.ForeColor = Color.Blue
                    Else
                        ScaleSetnode.ForeColor = Color.Black
                    End If
                End If
            Next
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        Masternode = New TreeNode("Master")

        Masternode.Text = strMasterRG
        Masternode.Name = strMasterRG
        Masternode.Tag = strMasterRG
        Masternode.ImageIndex = 11
        Masternode.SelectedImageIndex = 11

        ' The master group's context menu is attached only when LicValid is exactly the string
        ' "True".
        If LicValid = "True" Then
            Masternode.ContextMenuStrip = MasterNodeContextMenu
        End If
        AZTreeView.Nodes("Azure").Nodes.Add(Masternode)

        Try
            ' Gallery, image definition and image version nodes are loaded only for a valid
            ' licence.
            If LicValid = "True" Then
                '*************************************** Build Azure Compute Gallery Nodes
                BaseStatus.Text = "Loading Azure Compute Galleries"
                Try
                    PS.AddCommand("Get-AZGallery").AddParameter("ResourceGroupName", strMasterRG).AddCommand("Sort-Object").AddParameter("Property", "Name")
                    results = PS.Invoke()
                    PS.Commands.Clear()
                Catch ex As Exception
                    PS.Commands.Clear()
                    MsgBox(ex.Message, vbExclamation)
                End Try

                ' If Get-AZGallery failed, results is still Nothing from the scale-set block.
                ' Count then throws, and the outer Catch ends the gallery section without another
                ' message.
                If results.Count > 0 Then
                    For Each resultaz In results
                        If resultaz.Members.Item("ProvisioningState").Value <> "Deleting" Then
                            ' This local aznode shadows the root field within the loop, so the
                            ' root node reference is left as it was.
                            Dim aznode = New TreeNode("AZCG")
                            aznode.Text = resultaz.Members.Item("Name").Value
                            aznode.Name = resultaz.Members.Item("Name").Value
                            aznode.Tag = "AZCG"
                            aznode.ImageIndex = 14
                            aznode.SelectedImageIndex = 14
                            aznode.ContextMenuStrip = AZGalleryContextMenu
                            Masternode.Nodes.Add(aznode)
                            Try
                                ' Overwrites results with definitions for this gallery in
                                ' descending name order. The enclosing For Each keeps enumerating
                                ' the gallery collection it obtained when it started.
                                PS.AddCommand("Get-AZGalleryImageDefinition").AddParameter("ResourceGroupName", strMasterRG).AddParameter("GalleryName", aznode.Text).AddCommand("Sort-Object").AddParameter("Property", "name").AddParameter("Descending")
                                results = PS.Invoke()
                                PS.Commands.Clear()
                            Catch ex As Exception
                                PS.Commands.Clear()
                                ' An empty collection makes the loop below run zero times, leaving
                                ' the gallery node without children instead of reusing stale
                                ' results.
                                results = New Collection(Of PSObject)
                                MsgBox(ex.Message, vbExclamation)
                            End Try

                            For Each resultid In results
                                If resultid.Members.Item("ProvisioningState").Value <> "Deleting" Then
                                    Dim idnode = New TreeNode("AZID")
                                    idnode.Text = resultid.Members.Item("Name").Value
                                    idnode.Name = resultid.Members.Item("Name").Value
                                    idnode.Tag = "AZID"
                                    idnode.ImageIndex = 15
                                    idnode.SelectedImageIndex = 15

                                    idnode.ContextMenuStrip = AZGallImageDefContextMenu
                                    aznode.Nodes.Add(idnode)

                                    Try
                                        ' Versions are fetched per image definition, in descending
                                        ' name order, and skipped while in the Deleting state.
                                        PS.AddCommand("Get-AZGalleryImageVersion").AddParameter("ResourceGroupName", strMasterRG).AddParameter("GalleryName", aznode.Text).AddParameter("GalleryImageDefinitionName", idnode.Text).AddCommand("Sort-Object").AddParameter("Property", "Name").AddParameter("Descending")
                                        results = PS.Invoke()
                                        PS.Commands.Clear()
                                    Catch ex As Exception
                                        PS.Commands.Clear()
                                        ' As with definitions, a failed lookup leaves this
                                        ' definition node childless and lets the next definition
                                        ' load.
                                        results = New Collection(Of PSObject)
                                        MsgBox(ex.Message, vbExclamation)
                                    End Try

                                    For Each resultiv In results
                                        If resultiv.Members.Item("ProvisioningState").Value <> "Deleting" Then
                                            Dim ivnode = New TreeNode("AZIV")
                                            ivnode.Text = resultiv.Members.Item("Name").Value
                                            ivnode.Name = resultiv.Members.Item("Name").Value
                                            ivnode.Tag = "AZIV"
                                            ivnode.ImageIndex = 16
                                            ivnode.SelectedImageIndex = 16

                                            ivnode.ContextMenuStrip = AZGallImageVerContextMenu
                                            idnode.Nodes.Add(ivnode)
                                        End If
                                    Next
                                End If
                            Next

                        End If
                    Next
                End If
            End If
            results = Nothing
        Catch ex As Exception
            ' Any error in the gallery section, including a null results, clears the pipeline
            ' silently and lets the VM section run.
            results = Nothing
            PS.Commands.Clear()
        End Try


        '*************************************** Build Virtual Machines Node
        VMsnode = New TreeNode("VMs")
        VMsnode.Text = "Virtual Machines"
        VMsnode.Name = "VMs"
        VMsnode.Tag = "VMs"
        VMsnode.ImageIndex = 4
        VMsnode.SelectedImageIndex = 4
        VMsnode.ContextMenuStrip = VirtMContextMenu
        Masternode.Nodes.Add(VMsnode)

        BaseStatus.Text = "Loading Virtual Machines"
        Try
            ' VMs are added in Name order, skipping those in the Deleting state.
            PS.AddCommand("Get-AzVM").AddParameter("ResourceGroupName", strMasterRG).AddCommand("Sort-Object").AddParameter("Property", "Name")
            results = PS.Invoke()
            PS.Commands.Clear()
            If results.Count > 0 Then
                For Each result In results
                    If result.Members.Item("ProvisioningState").Value <> "Deleting" Then
                        Dim vmnode = New TreeNode("VM")
                        vmnode.Text = result.Members.Item("Name").Value
                        vmnode.Name = result.Members.Item("Name").Value
                        vmnode.Tag = "VM"
                        vmnode.ImageIndex = 4
                        vmnode.SelectedImageIndex = 4
                        vmnode.ContextMenuStrip = VMContextMenu
                        VMsnode.Nodes.Add(vmnode)
                    End If
                Next
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        '*************************************** Build Snap Shots Node
        SShotsnode = New TreeNode("SShots")
        SShotsnode.Text = "Snapshots"
        SShotsnode.Name = "SShots"
        SShotsnode.Tag = "SShots"
        SShotsnode.ImageIndex = 3
        SShotsnode.SelectedImageIndex = 3
        Masternode.Nodes.Add(SShotsnode)

        BaseStatus.Text = "Loading Snapshots"
        Try
            ' Snapshots are sorted by timecreated descending, so the newest appears first. Unlike
            ' VMs and galleries, there is no Deleting filter.
            PS.AddCommand("Get-AzSnapshot").AddParameter("ResourceGroupName", strMasterRG).AddCommand("Sort-Object").AddParameter("Property", "timecreated").AddParameter("Descending")
            results = PS.Invoke()
            PS.Commands.Clear()
            If results.Count > 0 Then
                For Each result In results
                    Dim snapNode = New TreeNode("Snapshot")
                    snapNode.Text = result.Members.Item("Name").Value
                    snapNode.Name = result.Members.Item("Name").Value
                    snapNode.Tag = "Snapshot"
                    snapNode.ImageIndex = 3
                    snapNode.SelectedImageIndex = 3
                    snapNode.ContextMenuStrip = SnapshotContextMenu
                    SShotsnode.Nodes.Add(snapNode)
                Next
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        '*************************************** Build Images Node
        imagesnode = New TreeNode("Images")
        imagesnode.Text = "Images"
        imagesnode.Name = "Images"
        imagesnode.Tag = "Images"
        imagesnode.ImageIndex = 2
        imagesnode.SelectedImageIndex = 2
        Masternode.Nodes.Add(imagesnode)

        BaseStatus.Text = "Loading Images"
        Try
            ' Images are listed in descending name order and, like snapshots, are not filtered by
            ' provisioning state.
            PS.AddCommand("Get-AzImage").AddParameter("ResourceGroupName", strMasterRG).AddCommand("Sort-Object").AddParameter("Property", "name").AddParameter("Descending")
            results = PS.Invoke()
            PS.Commands.Clear()
            If results.Count > 0 Then
                For Each result In results
                    Dim imagenode = New TreeNode("Image")
                    imagenode.Text = result.Members.Item("Name").Value
                    imagenode.Name = result.Members.Item("Name").Value
                    imagenode.Tag = "Image"
                    imagenode.ImageIndex = 2
                    imagenode.SelectedImageIndex = 2
                    imagenode.ContextMenuStrip = ImageContextMenu
                    imagesnode.Nodes.Add(imagenode)
                Next
            End If
            results = Nothing
        Catch ex As Exception
            results = Nothing
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        Try
            ' Forces a collection now that the large result sets have been released; a failure
            ' here only nulls results again.
            GC.Collect()
        Catch ex As Exception
            results = Nothing
        End Try
        AZTreeView.ExpandAll()
        ' The selection is cleared first, then restored by searching all levels for a node with
        ' the remembered Name. FirstOrDefault gives the first match or Nothing. For example, a
        ' previously selected VM that was deleted leaves nothing selected, and a node with an
        ' empty Name is never restored.
        AZTreeView.SelectedNode = Nothing
        AZTreeView.SelectedNode = If(currentnode Is Nothing OrElse currentnode.Name = "", Nothing, AZTreeView.Nodes.Find(currentnode.Name, True).FirstOrDefault())
        AZTreeView.Enabled = True
        ' Records when this rebuild finished.
        lastloadtree = Date.Now
        BaseStatus.Text = ""
        Cursor = System.Windows.Forms.Cursors.Default
        ' Reaches here even when individual queries failed, so the 0 does not indicate whether
        ' every section loaded.
        Return 0
    End Function

End Class
