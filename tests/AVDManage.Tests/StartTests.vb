' The start: the main window against the stand-ins, the licence state, and a start with nobody
' signed in.
Public Class StartTests
    ''' <summary>
    ''' Checks what the main window shows at start (the signed-in user, both expiry labels reading
    ''' Bypass, the tenant and the visible config panel), then picks the first tenant and expects
    ''' exactly one subscription to be listed.
    ''' </summary>
    Public Sub StartShowsSignedInUserTenantAndConfig()
        Assert.Equal("admin@contoso.com", Text("UserID"))
        Assert.Equal("Bypass", Text("LabARMExp"))
        Assert.Equal("Bypass", Text("LabAADExp"))
        Assert.Equal("72f988bf-0000-4000-8000-00000000c0de", Text("CBTenantID"))
        Assert.True(UI(Function() Ctl(Of Panel)("ConfigPanel").Visible))
        Trigger(Sub() Ctl(Of ComboBox)("CBTenantID").SelectedIndex = 0)
        Dim subscriptions = UI(Function() Ctl(Of ComboBox)("CBSubscriptionID").Items.Cast(Of String)().ToList())
        Assert.Equal({"5f1c2d3e-1111-4222-8333-944455556666"}, subscriptions)
    End Sub

    ''' <summary>
    ''' With the licence status reading Free, the gallery image menu item must not be available.
    ''' </summary>
    Public Sub WithoutLicenceTheGalleryImageStaysHidden()
        Assert.Equal("Free", Text("LICStatus"))
        Assert.False(UI(Function() Ctl(Of ToolStripMenuItem)("CreateAZCGImage").Available))
    End Sub

    Public Sub StartWithNobodySignedInSaysSoAndExits()
        ' The child process is started with the nocontext argument, and its output must begin with
        ' the access-token message.
        Dim output = Children.Spawn("nocontext")
        Assert.StartsWith("MESSAGE: Unable to acquire Access Token. Exit.", output)
    End Sub
End Class
