# Stand-in manifest for the Az.Resources module (AVDManage's Azure stand-in): its cmdlets are in AzStandIn.
@{
    ModuleVersion   = '1.0.0'
    RequiredModules = @('AzStandIn')
}
