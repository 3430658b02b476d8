' Signs in to Azure and loads VM size data through PowerShell pipelines held by the form, each
' running on a worker thread so the UI stays free. ConnectAZ clears any saved context, signs in,
' then proves the sign-in by requesting an access token, and reports through authcomplete: 1 for
' success, 2 for failure or an exception. Getvmsizes fills vmsizes with one object per eligible
' size, then drops its pipeline.
Imports System.Management.Automation

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Async Function ConnectAZ() As Task
        Await Task.Run(
        Sub()
            Try
                PS.AddScript("clear-azcontext -force;connect-azaccount")
                PSresults = PS.Invoke()
                ' Commands are cleared after each Invoke so the next Invoke runs only the newly
                ' added script.
                PS.Commands.Clear()
                'check connection AAD
                PS.AddScript("get-azaccesstoken")
                results = PS.Invoke()
                PS.Commands.Clear()

                ' A returned token means the sign-in worked; an empty result counts as failure.
                If results.Count > 0 Then
                    authcomplete = 1
                Else
                    authcomplete = 2
                End If
            Catch ex As Exception
                PS.Commands.Clear()
                authcomplete = 2
            End Try
        End Sub)
    End Function

    Public Async Function Getvmsizes() As Task
        Await Task.Run(
        Sub()
            Try
                ' Keeps unrestricted x64 VM sizes in westeurope, excluding any whose
                ' HyperVGenerations value is exactly 'V1', so 'V1,V2' passes.
                PS6.AddScript("$vms=Get-AzComputeResourceSku -location westeurope | Where-Object {$_.ResourceType -eq 'virtualMachines' -and $_.RestrictionInfo.count -eq 0 -and $_.Capabilities.Where({$_.Name -eq 'CpuArchitectureType'}).value -eq 'x64' -and $_.Capabilities.Where({$_.Name -eq 'HyperVGenerations'}).value -ne 'V1'}")
                ' CachedDiskBytes is turned into MiB, so 1073741824 becomes 1024.
                PS6.AddScript("foreach ($s in $vms) {New-Object PSObject -Property @{Name = $s.name;EphemeralOSDiskSupported=$s.Capabilities.Where({$_.Name -eq 'EphemeralOSDiskSupported'}).value;vCPUs=$s.Capabilities.Where({$_.Name -eq 'vCPUs'}).value;MemoryGB=$s.Capabilities.Where({$_.Name -eq 'MemoryGB'}).value;MaxResourceVolumeMB=[int]$s.Capabilities.Where({$_.Name -eq 'MaxResourceVolumeMB'}).value;OSVhdSizeMB=$s.Capabilities.Where({$_.Name -eq 'OSVhdSizeMB'}).value;SupportedEphemeralOSDiskPlacements=$s.Capabilities.Where({$_.Name -eq 'SupportedEphemeralOSDiskPlacements'}).value;HyperVGenerations=$s.Capabilities.Where({$_.Name -eq 'HyperVGenerations'}).value;PremiumIO=$s.Capabilities.Where({$_.Name -eq 'PremiumIO'}).value;IOPS=$s.Capabilities.Where({$_.Name -eq 'UncachedDiskIOPS'}).value;XLNIC=$s.Capabilities.Where({$_.Name -eq 'AcceleratedNetworkingEnabled'}).value;DiskControllerTypes=$s.Capabilities.Where({$_.Name -eq 'DiskControllerTypes'}).value;CpuArchitectureType=$s.Capabilities.Where({$_.Name -eq 'CpuArchitectureType'}).value;NvmeDiskSizeInMiB=$s.Capabilities.Where({$_.Name -eq 'NvmeDiskSizeInMiB'}).value;CachedDiskBytes=$s.Capabilities.Where({$_.Name -eq 'CachedDiskBytes'}).value/(1024*1024)}}")
                vmsizes = PS6.Invoke()
                PS6.Commands.Clear()
            Catch ex As Exception
                PS6.Commands.Clear()
            End Try
        End Sub)
        Try
            ' PS6 is released once the sizes are loaded, which means Getvmsizes needs a new
            ' pipeline before it runs again.
            PS6 = Nothing
            GC.Collect()
        Catch ex As Exception
            PS6 = Nothing
        End Try
    End Function
End Class
