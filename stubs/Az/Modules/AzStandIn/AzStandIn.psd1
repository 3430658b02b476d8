# Stand-in for Azure (AVDManage's Azure stand-in): the module that holds every stand-in cmdlet.
@{
    ModuleVersion   = '1.0.0'
    RootModule      = 'AzStandIn.dll'
    CmdletsToExport = @(
        'Connect-MgGraph',
        'Get-AzADApplication',
        'Get-AzAccessToken',
        'Get-AzAutomationAccount',
        'Get-AzComputeResourceSku',
        'Get-AzConfig',
        'Get-AzImage',
        'Get-AzLocation',
        'Get-AzResourceGroup',
        'Get-AzRoleAssignment',
        'Get-AzSnapshot',
        'Get-AzSubscription',
        'Get-AzTenant',
        'Get-AzUserAssignedIdentity',
        'Get-AzVM',
        'Get-AzVmss',
        'Select-AzSubscription',
        'Set-AzContext',
        'Set-AzVMRunCommand'
    )
}
