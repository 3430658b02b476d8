# Stand-in for Azure (AVDManage's Azure stand-in): the module that holds every stand-in cmdlet.
@{
    ModuleVersion   = '1.0.0'
    RootModule      = 'AzStandIn.dll'
    CmdletsToExport = @(
        'Connect-MgGraph',
        'Get-AzADAppFederatedCredential',
        'Get-AzADApplication',
        'Get-AzADServicePrincipal',
        'Get-AzAccessToken',
        'Get-AzAutomationAccount',
        'Get-AzAutomationRunbook',
        'Get-AzAutomationSchedule',
        'Get-AzAutomationScheduledRunbook',
        'Get-AzComputeResourceSku',
        'Get-AzConfig',
        'Get-AzImage',
        'Get-AzLocation',
        'Get-AzNetworkInterface',
        'Get-AzResource',
        'Get-AzResourceGroup',
        'Get-AzRoleAssignment',
        'Get-AzSnapshot',
        'Get-AzSubscription',
        'Get-AzTenant',
        'Get-AzUserAssignedIdentity',
        'Get-AzVM',
        'Get-AzVMImage',
        'Get-AzVirtualNetworkSubnetConfig',
        'Get-AzVmss',
        'Get-AzVmssVM',
        'Get-AzWvdRegistrationInfo',
        'Get-AzWvdSessionHost',
        'Select-AzSubscription',
        'Set-AzContext',
        'Set-AzVMRunCommand'
    )
}
