# Stand-in module manifest for Azure (AVDManage's Azure stand-in): its cmdlets are in AzStandIn.dll.
@{
    ModuleVersion   = '1.0.0'
    RootModule      = '../../bin/AzStandIn.dll'
    CmdletsToExport = @()
}
