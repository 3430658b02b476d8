' Lets the user build, save and reopen an Azure target configuration, then start, restart or
' snapshot the selected VM through background PowerShell jobs. Picking a tenant fills the
' subscriptions, picking a subscription selects it and fills the locations, and picking a location
' fills the three resource-group lists, all run on the shared PS runspace with output passed
' through the shared results field. Saving and opening both end the same way: they set the Azure
' context, resolve the three resource-group IDs, lock the config controls, load VM sizes and the
' tree, and select aznode. While openconfig is 1, the tenant and location handlers return early so
' a loaded config is not wiped. VM actions run Get-AzVM on PS to check state, then queue a named
' start-job on PS2 and refresh the job list.
Option Explicit On
Imports System.Management.Automation.Runspaces
Imports System.Management.Automation
Imports System.Threading

Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Drawing


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Base amd Logon Events"
    ''' <summary>
    ''' Wraps a value as a PowerShell single-quoted literal, doubling any embedded single quote, so
    ''' O'Brien becomes 'O''Brien'. Every user or config value placed into a script below goes
    ''' through this, so quotes in names cannot end the literal early.
    ''' </summary>
    Private Shared Function QuotePS(value As String) As String
        Return "'" & System.Management.Automation.Language.CodeGeneration.EscapeSingleQuotedStringContent(value) & "'"
    End Function

    ''' <summary>
    ''' Fills the subscription list for the tenant held in strTenantID, which is the stored field
    ''' and not the combo text. It then reads the tenant name, keeping the Name of the last object
    ''' returned.
    ''' </summary>
    Private Sub CBTenantID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBTenantID.SelectedIndexChanged

        Dim result As PSObject

        ' While a config file is being applied, the lists are already set from the file and must
        ' not be rebuilt.
        If openconfig = 1 Then Exit Sub
        'get subscriptions
        CBSubscriptionID.Items.Clear()
        Try
            PS.AddScript("Get-AzSubscription" & " -TenantId " & QuotePS(strTenantID))
            results = PS.Invoke()
            ' PS is reused by every handler, so its command list is cleared after each Invoke;
            ' otherwise the next AddScript would run these commands again.
            PS.Commands.Clear()
            For Each result In results
                CBSubscriptionID.Items.Add(result.Members("ID").Value.ToString)
            Next result
            PS.AddScript("Get-AzTenant " & QuotePS(strTenantID))
            results = PS.Invoke()
            PS.Commands.Clear()
            For Each result In results
                strtenantName = result.Members("Name").Value.ToString
            Next result
        Catch ex As Exception
            ' Clearing here too keeps a failed script from staying queued on the shared runspace.
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try
        results = Nothing

    End Sub

    ''' <summary>
    ''' Makes the chosen subscription the active one, shows its name, then lists the Azure
    ''' locations. Resource-group lists are emptied first because they belong to the previous
    ''' subscription.
    ''' </summary>
    Private Sub CBSubscriptionID_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBSubscriptionID.SelectedIndexChanged

        Dim result As PSObject
        Me.Cursor = Cursors.WaitCursor

        CBLocation.Items.Clear()
        CBScaleSetRG.Items.Clear()
        CBMasterVMRG.Items.Clear()
        CBMasterWVDRG.Items.Clear()
        '***Select the subscriptionID
        Try
            ' Both scripts are queued on PS and run by one Invoke, and the Name is read from
            ' whatever that call returns.
            PS.AddScript("Select-AzSubscription -SubscriptionId " & QuotePS(CBSubscriptionID.Text))
            PS.AddScript("get-AzSubscription -SubscriptionId " & QuotePS(CBSubscriptionID.Text))
            results = PS.Invoke()
            PS.Commands.Clear()
        Catch ex As Exception
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
            ' If the subscription cannot be selected, the later location lookup is skipped and the
            ' cursor is restored first.
            Exit Sub
        End Try



        'Get SubscriptionID Name
        For Each result In results
            ' With several results, the label keeps the name of the last one.
            LabSubName.Text = result.Members("Name").Value.ToString
            LabSubName.Visible = True
        Next result


        ' When a config is being opened, the subscription name is still shown, because
        ' ButOpenConfig copies LabSubName.Text into strSubscriptionName, but the location list is
        ' left as the file set it.
        If openconfig = 1 Then Me.Cursor = Cursors.Default : Exit Sub

        Try
            ' Output is sorted by Location, so the combo fills in alphabetical order.
            PS.AddScript("Get-AzLocation | select Location | sort-object -property Location")
            results = PS.Invoke()
            PS.Commands.Clear()
            For Each result In results
                CBLocation.Items.Add(result.Members("Location").Value.ToString)
            Next result

        Catch ex As Exception
            PS.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        results = Nothing
        Try
            ' Any failure of the forced collection only clears results again; the handler still
            ' goes on to reset the cursor.
            GC.Collect()
        Catch ex As Exception
            results = Nothing
        End Try



        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CBScaleSetRG_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBScaleSetRG.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Lists the resource groups in the chosen location and puts the same sorted list into the
    ''' scale set, master VM and host pool combos. Each combo is then chosen on its own.
    ''' </summary>
    Private Sub CBLocation_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBLocation.SelectedIndexChanged
        Dim result As PSObject
        ' Skipped while a config is applied, so the groups written into the combos from the file
        ' are kept.
        If openconfig = 1 Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        'Clear the dropdowns
        CBScaleSetRG.Items.Clear()
        CBMasterVMRG.Items.Clear()
        CBMasterWVDRG.Items.Clear()
        'Get the Resource Groups
        Try
            PS.AddScript("Get-AzResourceGroup -Location " & QuotePS(CBLocation.Text) & " | select ResourceGroupName | sort-object -property ResourceGroupName")
            results = PS.Invoke()
            PS.Commands.Clear()
            'List the resource groups on all dropdowns
            For Each result In results
                ' The same ResourceGroupName value is added to all three lists, so they always
                ' hold identical items after a successful query.
                CBScaleSetRG.Items.Add(result.Members("ResourceGroupName").Value.ToString)
                CBMasterVMRG.Items.Add(result.Members("ResourceGroupName").Value.ToString)
                CBMasterWVDRG.Items.Add(result.Members("ResourceGroupName").Value.ToString)
            Next result
        Catch ex As Exception
            PS.Commands.Clear()
            ' Cursor is reset here and again after the Try, so a failure also ends with the
            ' default cursor.
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, vbExclamation)
        End Try
        results = Nothing
        Try
            GC.Collect()
        Catch ex As Exception

        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub CBMasterVMRG_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CBMasterVMRG.SelectedIndexChanged

    End Sub
#End Region

#Region "BaseStatus buttons"

    ''' <summary>
    ''' Checks that every field is filled, writes them to a .config file, then applies the config to
    ''' Azure and loads the main view. Checks run in screen order and stop at the first empty field
    ''' with a message, so nothing is saved until all seven are present.
    ''' </summary>
    Private Sub ButSaveConfig_Click(sender As Object, e As EventArgs) Handles ButSaveConfig.Click

        'update tokens
        CheckTokens()

        'Check all values have been entered
        If LabConfigName.TextLength < 1 Then
            MsgBox("Please enter a config Name", , "Config Name required")
            Exit Sub
        Else
            strConfig = LabConfigName.Text
        End If

        If CBTenantID.Text.Length < 1 Then
            MsgBox("Please enter a TenantID", , "TenantID required")
            Exit Sub
        Else
            strTenantID = CBTenantID.Text
        End If

        If CBSubscriptionID.Text.Length < 1 Then
            MsgBox("Please enter a SubscriptionID", , "SubscriptionID required")
            Exit Sub
        Else
            strSubscriptionID = CBSubscriptionID.Text
        End If

        If CBLocation.Text.Length < 1 Then
            MsgBox("Please enter a Location", , "Location required")
            Exit Sub
        Else
            strLocation = CBLocation.Text
        End If

        If CBScaleSetRG.Text.Length < 1 Then
            MsgBox("Please enter a Scale Set Resource Group", , "Resource Group required")
            Exit Sub
        Else
            strSSRG = CBScaleSetRG.Text
        End If
        If CBMasterVMRG.Text.Length < 1 Then
            MsgBox("Please enter a Master VM Resource Group", , "Master VM required")
            Exit Sub
        Else
            strMasterRG = CBMasterVMRG.Text
        End If
        If CBMasterWVDRG.Text.Length < 1 Then
            MsgBox("Please enter AVD Host Pool Resource Group", , "Master VM required")
            Exit Sub
        Else
            strWVDRG = CBMasterWVDRG.Text
        End If
        ' strSubscriptionID is set again from the same combo that was already checked above.
        strSubscriptionID = CBSubscriptionID.Text

        'Save the config
        Try
            ' Create a new instance of the SaveFileDialog class with a filter for .config files
            Dim saveFileDialog As New SaveFileDialog()
            saveFileDialog.Filter = "Save a config file | *.config"
            saveFileDialog.DefaultExt = ("config")
            ' Config name is the default file name, and DefaultExt adds .config when the user
            ' types a name without it.
            saveFileDialog.FileName = LabConfigName.Text

            ' Set the initial directory (optional)
            If Directory.Exists(FileIO.SpecialDirectories.MyDocuments) Then
                saveFileDialog.InitialDirectory = FileIO.SpecialDirectories.MyDocuments
            End If

            ' Show the SaveFileDialog to the user
            If saveFileDialog.ShowDialog = DialogResult.OK Then
                ' The file is written before any Azure call, so it is kept even if the lookups
                ' below fail.
                Dim sConfig As String = saveFileDialog.FileName

                'Set display before loading the VM
                BaseStatus.Text = "Loading Config"
                ConfigPanel.Visible = False

                ' FileMode.Create replaces an existing file. Lines are written as key=value in a
                ' fixed order, and ButOpenConfig reads them back in exactly this order and checks
                ' each key.
                Using fs As StreamWriter = New StreamWriter(File.Open(sConfig, FileMode.Create))
                    fs.WriteLine("TenantID=" & strTenantID)
                    fs.WriteLine("SubscriptionID=" & strSubscriptionID)
                    fs.WriteLine("Location=" & strLocation)
                    fs.WriteLine("ScaleSetRG=" & strSSRG)
                    fs.WriteLine("MasterVMRG=" & strMasterRG)
                    fs.WriteLine("AVDRG=" & strWVDRG)
                End Using

            Else
                ' Cancelling the dialog leaves the form unchanged and the controls editable.
                Exit Sub
            End If
            'Load the config
            BaseStatus.Text = "Setting Azure Context"
            ' CurrentUser scope stores the context for the user profile, so later calls on PS and
            ' on PS2 jobs use this tenant and subscription.
            PS.AddScript("Set-AzContext -scope CurrentUser -Tenant " & QuotePS(strTenantID) & " -Subscription " & QuotePS(strSubscriptionID))
            results = PS.Invoke()
            results = Nothing
            PS.Commands.Clear()
            BaseStatus.Text = "Loading Resource Groups"
            'get NRG and LA ID and Location
            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strSSRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            ' results(0) throws if the group is not found in that location; the catch then shows
            ' the message and brings back the config panel.
            strSSRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strWVDRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            strWVDRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strMasterRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            strMasterRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            'Set the AVD Proxy
            CheckADProxy()
            ' Disposed only on the success path.
            saveFileDialog.Dispose()

        Catch ex As Exception
            PS.Commands.Clear()
            results = Nothing

            MsgBox(ex.Message, vbExclamation)
            BaseStatus.Text = ""
            ' Showing the panel again lets the user correct the values and retry, because the
            ' controls are still enabled at this point.
            ConfigPanel.Visible = True
            Exit Sub

        End Try

        ' From here on the config is fixed for the session: the save/open buttons are hidden and
        ' every field is disabled.
        ButOpenConfig.Enabled = False
        ButOpenConfig.Visible = False
        ButSaveConfig.Enabled = False
        ButSaveConfig.Visible = False

        LabConfigName.Enabled = False
        CBTenantID.Enabled = False
        CBSubscriptionID.Enabled = False
        CBLocation.Enabled = False
        CBScaleSetRG.Enabled = False
        CBMasterVMRG.Enabled = False
        CBMasterWVDRG.Enabled = False

        BaseStatus.Text = "Loading Azure VM Sizes"
        ' VM sizes and the tree are loaded only after the context and resource-group IDs are set.
        Getvmsizes()

        ButtonRefresh.Visible = True
        LoadTree()

        results = Nothing
        ' Starts the tree at the root node, which also becomes the node later VM actions restore
        ' from.
        currentnode = aznode
        AZTreeView.SelectedNode = currentnode


    End Sub

    ''' <summary>
    ''' Reads a saved .config file, checks its format and tenant, and applies it the same way as
    ''' saving does. The file must hold exactly the six key=value lines in the saved order; any
    ''' other key, a missing line or a line without '=' stops the load.
    ''' </summary>
    Private Sub ButOpenConfig_Click(sender As Object, e As EventArgs) Handles ButOpenConfig.Click


        'update tokens
        CheckTokens()

        'Load the Config
        Try
            ' Create a new instance of the FileDialog class with a filter for .config files
            Dim openFileDialog As New OpenFileDialog()
            openFileDialog.Filter = "Open a config file | *.config"
            openFileDialog.DefaultExt = ("config")
            ' Set the initial directory (optional)
            If Directory.Exists(FileIO.SpecialDirectories.MyDocuments) Then
                openFileDialog.InitialDirectory = FileIO.SpecialDirectories.MyDocuments
            End If

            ' Show the FileDialog to the user
            Dim result As DialogResult = openFileDialog.ShowDialog


            'Check if the user canceled the operation
            If result = DialogResult.Cancel Then
                openFileDialog.Dispose()
                Exit Sub
            End If

            If result = DialogResult.OK Then
                Dim sConfig As String = openFileDialog.FileName
                ' Config name is the file name with .config removed, so a file named prod.config
                ' gives prod.
                strConfig = Path.GetFileName(openFileDialog.FileName)
                strConfig = strConfig.Replace(".config", "")

                openFileDialog.Dispose()


                'Load the config

                Using strmReader As New StreamReader(File.Open(sConfig, FileMode.Open))
                    Dim strArray() As String 'between quotes is the char you want to break on.

                    'Get TenantID

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) <> "TenantID" Then
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If
                    ' A config can only be opened under the tenant the user is already logged on
                    ' to; it does not switch tenants.
                    If strArray(1) <> strTenantID Then
                        MsgBox("The Tenant ID in the config file is not the same as the logon Tenant ID.", , "Invalid Config file")
                        Exit Sub
                    End If

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) = "SubscriptionID" Then
                        strSubscriptionID = strArray(1)
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) = "Location" Then
                        strLocation = strArray(1)
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) = "ScaleSetRG" Then
                        strSSRG = strArray(1)
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) = "MasterVMRG" Then
                        strMasterRG = strArray(1)
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If

                    strArray = strmReader.ReadLine.Split("="c)
                    If strArray(0) = "AVDRG" Then
                        strWVDRG = strArray(1)
                    Else
                        Me.Cursor = Cursors.Default
                        MsgBox("File format incorrect. Please select a valid config file", , "Invalid Config file")
                        Exit Sub
                    End If

                End Using
                'set display before loading
                BaseStatus.Text = "Loading Config"
                ' Hidden only after all six lines have passed, so a rejected file leaves the
                ' config panel as it was.
                ConfigPanel.Visible = False

            End If
            ' Set before the Azure calls and the combo updates below, so the tenant, subscription
            ' and location handlers do not clear the lists while values from the file are applied.
            ' It is only reset to 0 on failure.
            openconfig = 1

            'set Azure context to specified subscription
            BaseStatus.Text = "Setting Azure Context"
            PS.AddScript("Set-AzContext -scope CurrentUser -Tenant " & QuotePS(strTenantID) & " -Subscription " & QuotePS(strSubscriptionID))
            results = PS.Invoke()
            results = Nothing
            PS.Commands.Clear()

            BaseStatus.Text = "Loading Resource Groups"

            'get NRG and LA ID and Location
            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strSSRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            ' As when saving, an unknown group makes results(0) throw, and the catch reports it as
            ' an invalid config file.
            strSSRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strWVDRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            strWVDRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            PS.AddScript("Get-AZResourceGroup -Location " & QuotePS(strLocation) & " -Name " & QuotePS(strMasterRG))
            results = PS.Invoke()
            PS.Commands.Clear()
            strMasterRGID = results(0).Members("ResourceID").Value.ToString
            results = Nothing

            'check and set the AVD Proxy
            CheckADProxy()

        Catch ex As Exception
            PS.Commands.Clear()
            results = Nothing
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message & vbCrLf & vbCrLf & "File format incorrect. Please select a valid config file", , "Invalid Config file")
            BaseStatus.Text = ""
            ConfigPanel.BringToFront()
            ConfigPanel.Visible = True
            ' openconfig returns to 0 so the handlers refill the lists again when the user changes
            ' them by hand.
            openconfig = 0
            Exit Sub


        End Try

        LabConfigName.Text = strConfig
        CBTenantID.Text = strTenantID
        CBSubscriptionID.Text = strSubscriptionID
        ' Reads the name the subscription handler last put in LabSubName.
        strSubscriptionName = LabSubName.Text

        ' Each loaded value is added as a single item before its Text is set, so the disabled
        ' combos show exactly what the file holds.
        CBLocation.Items.Add(strLocation)
        CBScaleSetRG.Items.Add(strSSRG)
        CBMasterVMRG.Items.Add(strMasterRG)
        CBMasterWVDRG.Items.Add(strWVDRG)

        CBLocation.Text = strLocation
        CBScaleSetRG.Text = strSSRG
        CBMasterVMRG.Text = strMasterRG
        CBMasterWVDRG.Text = strWVDRG


        ButOpenConfig.Enabled = False
        ButOpenConfig.Visible = False
        ButSaveConfig.Enabled = False
        ButSaveConfig.Visible = False

        LabConfigName.Enabled = False
        CBTenantID.Enabled = False
        CBSubscriptionID.Enabled = False
        CBLocation.Enabled = False
        CBScaleSetRG.Enabled = False
        CBMasterVMRG.Enabled = False
        CBMasterWVDRG.Enabled = False

        ' The combos are shown explicitly here because the load path fills them without the user
        ' having picked each one.
        CBTenantID.Visible = True
        CBSubscriptionID.Visible = True
        CBLocation.Visible = True
        CBScaleSetRG.Visible = True
        CBMasterVMRG.Visible = True
        CBMasterWVDRG.Visible = True

        BaseStatus.Text = "Loading Azure VM Sizes"
        Getvmsizes()

        ButtonRefresh.Visible = True
        BaseStatus.Text = "Loading Objects"
        LoadTree()

        results = Nothing
        currentnode = aznode
        AZTreeView.SelectedNode = currentnode

    End Sub
#End Region


#Region "VM Buttons"

    ''' <summary>
    ''' Stops the selected VM as a background job named StopVM:&lt;name&gt;. The state check runs
    ''' first on PS, and only a VM whose provisioning is Succeeded or Failed and whose power state
    ''' is running or stopped gets the job.
    ''' </summary>
    Private Sub StopVM_Click(sender As Object, e As EventArgs) Handles StopVM.Click

        ' currentnode is saved so the selection can be restored after the job list refreshes.
        currentnode = AZTreeView.SelectedNode

        Dim VMname As String = AZTreeView.SelectedNode.Name
        ' Tag must not be Nothing, or ToString throws before the Try; non-VM nodes fall through
        ' without any action.
        Dim selectedTAG As String = AZTreeView.SelectedNode.Tag.ToString

        CheckTokens()

        Try

            If selectedTAG = "VM" Then
                'Get the powerstate of the VM
                Dim ID As String = VMIDVal.Text
                PS.AddScript("Get-AzVM -name " & QuotePS(VMname) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()
                ' Only the first VM returned by name is checked.
                Dim powerstate As String = results(0).Members("PowerState").Value
                Dim provstate As String = results(0).Members("ProvisioningState").Value
                If provstate = "Succeeded" Or provstate = "Failed" Then
                    If powerstate = "VM running" Or powerstate = "VM stopped" Then
                        'stop VM
                        Dim SB4 As String = "{stop-AzVM -ID " & QuotePS(ID) & " -force}"
                        ' stopworker() is called before every use of PS2 in this file.
                        stopworker()
                        PS2.AddScript("start-job -name " & QuotePS("StopVM:" & VMname) & " -scriptblock " & SB4)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Else
                        MsgBox(VMname & " cannot be stopped. PowerState: " & powerstate)
                        Exit Sub

                    End If
                Else
                    MsgBox(VMname & " cannot be stopped. ProvisioningState: " & provstate)

                End If

            End If
        Catch ex As Exception
            PS.Commands.Clear()
            PS2.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        PSresults = Nothing
        results = Nothing
        ' The one-second pause gives the new job time to be listed before RefreshJobs reads the
        ' job list.
        Thread.Sleep(1000)
        RefreshJobs()

    End Sub


    ''' <summary>
    ''' With auto-refresh off, refreshes the job list directly. With it on, clears the selection and
    ''' then selects the same node again by name, so the tree raises its selection change again.
    ''' </summary>
    Private Sub ButtonRefresh_Click(sender As Object, e As EventArgs) Handles ButtonRefresh.Click
        Dim nodeStr As String = Nothing

        Try
            If LCase(AutoRefresh) <> "true" Then
                RefreshJobs()
            Else
                If AZTreeView.SelectedNode Is Nothing Then
                    ' With nothing selected, the root node's name is used instead.
                    nodeStr = aznode.Name
                Else
                    nodeStr = AZTreeView.SelectedNode.Name
                End If
                ' Assuming you want to get the selected node before refreshing
                AZTreeView.SelectedNode = Nothing ' Toggle the selection state temporarily

                If nodeStr.Length > 0 Then
                    Thread.Sleep(100)
                    ' Find searches all levels; if no node has that name, matchingNodes(0) throws
                    ' and the catch leaves the selection empty.
                    Dim matchingNodes As TreeNode() = AZTreeView.Nodes.Find(nodeStr, True)
                    AZTreeView.SelectedNode = matchingNodes(0) ' set selected node
                Else
                    AZTreeView.SelectedNode = aznode
                End If
            End If
        Catch ex As Exception
            nodeStr = "AZNode"
        End Try

    End Sub

    ''' <summary>
    ''' Restarts the selected VM as a background job named RestartVM:&lt;name&gt;. It has the same
    ''' checks as stopping, except the power state must be running.
    ''' </summary>
    Private Sub RestartVM_Click(sender As Object, e As EventArgs) Handles RestartVM.Click

        currentnode = AZTreeView.SelectedNode

        Dim VMname As String = AZTreeView.SelectedNode.Name
        Dim selectedTAG As String = AZTreeView.SelectedNode.Tag.ToString

        CheckTokens()


        Try

            If selectedTAG = "VM" Then
                'Get the powerstate of the VM
                Dim ID As String = VMIDVal.Text
                PS.AddScript("Get-AzVM -name " & QuotePS(VMname) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()
                Dim powerstate As String = results(0).Members("PowerState").Value
                Dim provstate As String = results(0).Members("ProvisioningState").Value
                If provstate = "Succeeded" Or provstate = "Failed" Then
                    If powerstate = "VM running" Then
                        'Restart VM
                        Dim SB4 As String = "{restart-AzVM -ID " & QuotePS(ID) & "}"
                        stopworker()
                        PS2.AddScript("start-job -name " & QuotePS("RestartVM:" & VMname) & " -scriptblock " & SB4)
                        PSresults = PS2.Invoke()
                        PS2.Commands.Clear()
                    Else
                        ' Exit Sub skips the refresh, while a bad provisioning state below still
                        ' refreshes the jobs.
                        MsgBox(VMname & " cannot be restarted. PowerState: " & powerstate)
                        Exit Sub

                    End If
                Else
                    MsgBox(VMname & " cannot be restarted. ProvisioningState: " & provstate)

                End If

            End If
        Catch ex As Exception
            PS.Commands.Clear()
            PS2.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try
        results = Nothing
        PSresults = Nothing
        Thread.Sleep(1000)
        RefreshJobs()

    End Sub

    ''' <summary>
    ''' Creates a snapshot of the selected VM's OS disk as a background job named
    ''' SnapshotVM:&lt;name&gt;. A VM must be stopped or deallocated first; the user then confirms
    ''' the storage type and name in FormCreateSnap.
    ''' </summary>
    Private Sub TakeSnapshot_Click(sender As Object, e As EventArgs) Handles TakeSnapshot.Click

        currentnode = AZTreeView.SelectedNode
        Dim VMname As String = AZTreeView.SelectedNode.Name
        Dim selectedTAG As String = AZTreeView.SelectedNode.Tag.ToString
        ' The timestamp is taken once, when the button is clicked, and used in the default
        ' snapshot name.
        Dim curdate As Date = Date.Now
        Dim Disktype As String
        Dim SnapName As String


        ' The power check applies only to VM nodes; other nodes go straight to the dialog using
        ' their own node name.
        If selectedTAG = "VM" Then
            'Check VM is stopped
            Dim ID As String = VMIDVal.Text

            Try
                CheckTokens()

                PS.AddScript("Get-AzVM -name " & QuotePS(VMname) & " -status")
                results = PS.Invoke()
                PS.Commands.Clear()

            Catch ex As Exception
                PS.Commands.Clear()

                MsgBox(ex.Message, vbExclamation)
                Exit Sub
            End Try

            Dim powerstate As String = results(0).Members("PowerState").Value
            ' Compared in lower case, so "VM Deallocated" and "VM stopped" both pass, while a
            ' running or starting VM is refused.
            If LCase(powerstate) <> "vm deallocated" And LCase(powerstate) <> "vm stopped" Then
                MsgBox(VMname & " cannot create snapshot. Powerstate:" & powerstate & ". Please stop the VM first.", , "Create Snapshot")
                Exit Sub

            End If


        End If

        'create the snapshot
        FormCreateSnap.SnapStorage.Text = FormCreateSnap.SnapStorage.Items(0)
        ' Default name is <vm>-yyyy.MMdd.HHmm: four-digit year, then month and day, then hour and
        ' minute.
        FormCreateSnap.SnapName.Text = VMname & "-" & curdate.ToString("yyyy.MMdd.HHmm")
        ' Cancel closes and disposes the form without starting any job.
        If FormCreateSnap.ShowDialog() = DialogResult.Cancel Then
            FormCreateSnap.Dispose()
            Exit Sub

        End If

        ' We have a disk Type and SnapshotName selected.

        Disktype = FormCreateSnap.SnapStorage.SelectedItem.ToString
        SnapName = FormCreateSnap.SnapName.Text
        FormCreateSnap.Dispose()

        'create snapshot
        'https://docs.microsoft.com/en-us/powershell/module/az.compute/new-azsnapshot?view=azps-2.3.2


        Try
            CheckTokens()

            ' Expands the storage profile down to the OS disk's managed disk, whose ID is the
            ' snapshot source.
            PS.AddScript("Get-Azvm -name " & QuotePS(VMname) & " | select-object -expandproperty storageprofile | Select-Object -ExpandProperty osdisk | Select-Object -ExpandProperty ManagedDisk")
            results = PS.Invoke()
            PS.Commands.Clear()
            Dim OSDiskVMID As String = results(0).Members("ID").Value.ToString

            ' The job builds a copy snapshot config in the VM's location with the chosen account
            ' type, then creates the snapshot in the VM's resource group; both values come from
            ' the detail labels of the selected VM.
            Dim SB3 As String = "{$snapshot = New-AzSnapshotConfig -SourceUri " & QuotePS(OSDiskVMID) & " -Location " & QuotePS(VMLocVal.Text) & " -CreateOption copy -AccountType " & QuotePS(Disktype) & " ;New-AzSnapshot -Snapshot $snapshot -SnapshotName " & QuotePS(SnapName) & " -ResourceGroupName " & QuotePS(VMRGVal.Text) & "}"
            stopworker()
            PS2.AddScript("start-job -name " & QuotePS("SnapshotVM:" & VMname) & " -scriptblock " & SB3)
            ' The job's output is not read; progress shows only through RefreshJobs.
            PS2.Invoke()
            PS2.Commands.Clear()

        Catch ex As Exception
            PS.Commands.Clear()
            PS2.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try

        results = Nothing
        Thread.Sleep(1000)
        RefreshJobs()


    End Sub


#End Region

End Class
