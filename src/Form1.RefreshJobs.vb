' Lists the PowerShell background jobs in a grid and keeps the Azure tree, the context menus and
' an auto-refresh worker in step with that list, and starts a VM as one such job. RefreshJobs
' stops the worker and locks the UI. It queries jobs through PS5 and fills DGJob from a template
' row. It reloads the tree when a job ended after lastloadtree, then reselects the node that was
' selected before. Last, it restarts the worker while unfinished jobs remain. StartVM_Click queues
' a start job through PS2 and then calls RefreshJobs.
Imports System.IO
Imports System.Threading
Imports System.Management.Automation
Imports Microsoft.PowerShell
Imports Microsoft.VisualBasic.ApplicationServices
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs on the UI thread and always returns 0; RunningJobs and jobcount are reset here and
    ''' rebuilt from the job list.
    ''' </summary>
    Public Function RefreshJobs()
        CheckTokens()

        JobContextMenu.Close()
        JobContextMenu.Enabled = False
        SSContextMenu.Close()
        SSContextMenu.Enabled = False
        SSVMContextMenu.Close()
        SSVMContextMenu.Enabled = False

        RunningJobs = 0

        jobcount = 0

        ' Polls every 100 ms with DoEvents so the form keeps pumping messages until the worker has
        ' really stopped.
        If AutoRefreshWorker.IsBusy = True Then
            AutoRefreshWorker.CancelAsync()

            Do
                Application.DoEvents()
                Threading.Thread.Sleep(100)
            Loop Until AutoRefreshWorker.IsBusy = False
            Threading.Thread.Sleep(50)
        End If

        VSSInstanceGridView.Enabled = False
        DGJob.Enabled = False

        Dim currnode As String = Nothing

        ' Any failure reading the selection falls back to the root node name "AZNode".
        Try

            If AZTreeView.SelectedNode Is Nothing Then
                currnode = "AZNode"
            Else
                currnode = AZTreeView.SelectedNode.Name
            End If


        Catch ex As Exception
            currnode = "AZNode"
        End Try


        BaseStatus.Text = "Loading data"
        BasePanel.BringToFront()

        Dim strValue As String

        Dim jobs As Collections.ObjectModel.Collection(Of PSObject)

        Try
            DGJob.Rows.Clear()
            DGJob.Height = DGJob.ColumnHeadersHeight
            VSSInstanceGridView.RowsDefaultCellStyle.BackColor = Color.White

            ' Both scripts run as one pipeline: the first keeps BackgroundJob jobs, child jobs
            ' included, newest first; the second emits one flat object per job, where Error is the
            ' count of its child jobs' errors.
            PS5.AddScript("$jobs=Get-job -IncludeChildJob | Where-Object {$_.PSJobTypeName -eq 'BackgroundJob'} | select * | Sort-Object -Property PSBeginTime -Descending")
            PS5.AddScript("foreach ($j in $jobs) {New-Object PSObject -Property @{Id=$j.Id;Name=$j.Name; PSBeginTime=$j.PSBeginTime; PSEndTime=$j.PSEndTime; State=$j.state; Error=$j.childjobs.error.count}}")

            jobs = PS5.Invoke
            PS5.Commands.Clear()

        Catch ex As Exception
            ' Clearing commands here stops the failed scripts being rerun with the next use of
            ' PS5; jobs stays Nothing, so the loop below throws and its catch turns the template
            ' row off again.
            PS5.Commands.Clear()
            MsgBox(ex.Message, vbExclamation)
        End Try


        Try

            ' Turning this on makes the new-row placeholder Rows(0) exist even in an empty grid,
            ' so it can be cloned as a template with the grid's columns: 0 Name, 1 begin, 2 end, 3
            ' state, 4 Id.
            DGJob.AllowUserToAddRows = True
            For Each psJob As PSObject In jobs
                r = CType(DGJob.Rows(0).Clone, DataGridViewRow)
                r.Cells(0).Value = psJob.Members.Item("Name").Value.ToString
                r.Cells(1).Value = psJob.Members.Item("PSBeginTime").Value.ToString


                If psJob.Members.Item("PSEndTime").Value <> Nothing Then
                    r.Cells(2).Value = psJob.Members.Item("PSEndTime").Value
                End If

                r.Cells(4).Value = psJob.Members.Item("Id").Value

                strValue = psJob.Members.Item("State").Value.ToString


                ' Only unfinished jobs count: for Running, Completed and NotStarted, jobcount ends
                ' at 2.
                If LCase(strValue) = "running" Or LCase(strValue) = "notstarted" Then
                    jobcount = jobcount + 1
                End If

                r.Cells(3).Value = strValue
                r.Cells(3).Style.BackColor = Color.White
                ' A nonzero error count marks the state cell red and appends "-----Error" to it.
                If psJob.Members.Item("Error").Value.ToString <> "0" Then
                    r.Cells(3).Style.BackColor = Color.Red
                    r.Cells(3).Value = strValue & "-----Error"
                End If
                DGJob.Rows.Add(r)

            Next

            DGJob.AllowUserToAddRows = False

        Catch ex As Exception
            DGJob.AllowUserToAddRows = False
        End Try


        Dim newrowcount As Integer = 0
        Try
            If DGJob.Rows.Count > 0 Then
                Dim rowheight = DGJob.Rows(0).Height
                Dim newmemberCount = jobs.Count
                ' Sizes the grid to its rows: with a 25 px header, 22 px rows and 3 jobs the
                ' height is 91.
                DGJob.Height = DGJob.ColumnHeadersHeight + (rowheight * newmemberCount)
                DGJob.Rows(0).Selected = False
                ' Any job whose end time is later than lastloadtree counts as new, and one is
                ' enough to reload the tree.
                For Each r In DGJob.Rows
                    If r.Cells(2).Value <> Nothing Then
                        If r.Cells(2).Value > lastloadtree Then
                            newrowcount = newrowcount + 1
                        End If
                    End If
                Next

                If newrowcount > 0 Then
                    Thread.Sleep(200)
                    LoadTree()

                End If

            End If


            ' Nodes.Find searches every level by name; if nothing matches, foundnodes(0) throws
            ' and the empty catch leaves no node selected.
            AZTreeView.SelectedNode = Nothing
            If currnode.Length > 0 Then
                Thread.Sleep(200)
                Dim foundnodes() As TreeNode = AZTreeView.Nodes.Find(currnode, True)
                AZTreeView.SelectedNode = foundnodes(0)
            Else
                AZTreeView.SelectedNode = aznode
            End If


        Catch ex As Exception

        End Try

        VSSInstanceGridView.Enabled = True
        DGJob.Enabled = True
        jobs = Nothing

        JobContextMenu.Enabled = True
        SSContextMenu.Enabled = True
        SSVMContextMenu.Enabled = True

        results = Nothing
        BaseStatus.Text = ""
        Try
            ' AutoRefresh is compared case-insensitively; the worker and PicTimer are only started
            ' when unfinished jobs remain and the worker is idle.
            If LCase(AutoRefresh) = "true" Then

                If jobcount > 0 Then
                    'Auto refresh if jobs running
                    RunningJobs = jobcount
                    If Not AutoRefreshWorker.IsBusy = True Then
                        PicTimer.Visible = True
                        AutoRefreshWorker.RunWorkerAsync()
                    End If
                Else
                    PicTimer.Visible = False
                End If
            Else
                PicTimer.Visible = False
            End If

        Catch ex As Exception
            PicTimer.Visible = False
        End Try




        Try
            GC.Collect()

        Catch ex As Exception
            BaseStatus.Text = ""
            JobContextMenu.Enabled = True
            SSContextMenu.Enabled = True
            SSVMContextMenu.Enabled = True
            DGJob.AllowUserToAddRows = False
        End Try
        Me.Cursor = Cursors.Default
        Return 0

    End Function


    ''' <summary>
    ''' Acts only on nodes tagged "VM", and only when Get-AzVM reports the VM deallocated or
    ''' stopped. It then queues a job named "StartVM:" plus the node name, which runs Start-AzVM
    ''' with the ID from VMIDVal.
    ''' </summary>
    Private Sub StartVM_Click(sender As Object, e As EventArgs) Handles StartVM.Click

        currentnode = AZTreeView.SelectedNode
        Dim selectednode As String = AZTreeView.SelectedNode.Name
        Dim context As String = AZTreeView.SelectedNode.Tag.ToString

        CheckTokens()


        If context = "VM" Then

            Dim vmid As String = VMIDVal.Text

            Try
                PS.AddCommand("Get-AzVM").AddParameter("Name", selectednode).AddParameter("Status")
                results = PS.Invoke
                PS.Commands.Clear()
                ' If Get-AzVM returns nothing, Item(0) throws and the catch shows the message.
                Dim powerstate = CStr(results.Item(0).Members.Item("PowerState").Value)
                If powerstate = "VM deallocated" Or powerstate = "VM stopped" Then
                    Dim jobScript = ScriptBlock.Create("param($id) start-AzVM -ID $id")

                    stopworker()
                    PS2.AddCommand("Start-Job").AddParameter("Name", "StartVM:" & selectednode).AddParameter("ScriptBlock", jobScript).AddParameter("ArgumentList", New Object() {vmid})

                    PSresults = PS2.Invoke
                    PS2.Commands.Clear()

                Else
                    ' Exit Sub skips the refresh below, so the job list stays as it was.
                    MsgBox(selectednode & " cannot be started. Powerstate:" & powerstate)
                    Exit Sub
                End If
            Catch ex As Exception
                PS.Commands.Clear()
                PS2.Commands.Clear()
                MsgBox(ex.Message, vbExclamation)
            End Try



        End If
        PSresults = Nothing
        results = Nothing
        ' The one-second pause gives the new job time to show up before the list is rebuilt.
        Threading.Thread.Sleep(1000)
        RefreshJobs()

    End Sub

    ''' <summary>
    ''' A right-click also selects the node, so the context menus and StartVM act on the node that
    ''' was clicked.
    ''' </summary>
    Private Sub AZTreeView_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles AZTreeView.NodeMouseClick
        If e.Button = Windows.Forms.MouseButtons.Right Then
            AZTreeView.SelectedNode = e.Node
        End If
    End Sub

End Class
