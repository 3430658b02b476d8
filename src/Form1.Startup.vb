Imports System.Reflection
Imports System.Security
Imports System.Security.Cryptography
Imports System.IO
Imports System.IO.Compression
Imports System.ComponentModel
Imports System.Management.Automation
Imports System.Management.Automation.PSObject
Imports System.Management.Automation.Runspaces
Imports System.Management.Automation.Internal
Imports System.Text
Imports Azure.Identity
Imports Azure.Core

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs synchronous Az queries on the AZrs pool opened in Form1_Load. AddScript and AddCommand
    ''' append to Commands, so every Invoke is followed by Commands.Clear, including in catch
    ''' blocks, or the old command would run again with the next Invoke.
    ''' </summary>
    Public PS As System.Management.Automation.PowerShell = PowerShell.Create()
    ''' <summary>
    ''' PS2 to PS6 all share the AZrsJob pool. PS2 starts the background jobs for the delete, image
    ''' and restore actions.
    ''' </summary>
    Public PS2 As System.Management.Automation.PowerShell = PowerShell.Create()
    Public PS3 As System.Management.Automation.PowerShell = PowerShell.Create()
    Public PS4 As System.Management.Automation.PowerShell = PowerShell.Create()
    Public PS5 As System.Management.Automation.PowerShell = PowerShell.Create()
    Public PS6 As System.Management.Automation.PowerShell = PowerShell.Create()
    Public authcomplete As Integer = 0
    Public r As DataGridViewRow = New DataGridViewRow
    Public currentnode As TreeNode = aznode
    ''' <summary>
    ''' Holds the text "True" or "False", not a Boolean. Lcheck sets it, and every caller compares
    ''' it with the string "True".
    ''' </summary>
    Public LicValid As String = "False"
    Public DeleteAD As String = "False"
    Public DeleteADProxy = "False"
    Public DeleteADProxyName = vbNullString
    Public DeleteADProxyRG = vbNullString
    Public DeleteADProxyLoc = vbNullString
    Public DeleteADDNS = vbNullString
    Public DeleteEntra As String = "False"
    Public AutoRefresh As String = "True"
    Public WAM As String = "False"
    ''' <summary>
    ''' Azauth reads the saved authentication record from this path and overwrites it after each
    ''' login.
    ''' </summary>
    Public AUTH_RECORD_PATH As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).ToString & "\Quavavex\AVDManage\AVDMTokenCache.json"
    Public TokenCachefile As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).ToString & "\Quavavex\AVDManage\AVDMTokenCache"
    ''' <summary>
    ''' The persistent token cache needs encrypted storage: with UnsafeAllowUnencryptedStorage set
    ''' to False it will not fall back to a plain file.
    ''' </summary>
    Public tokencacheoptions As New TokenCachePersistenceOptions With {.Name = TokenCachefile, .UnsafeAllowUnencryptedStorage = False}
    Public clioptions As New InteractiveBrowserCredentialOptions With {.ClientId = "00000000-0000-0000-0000-000000000000", .AuthenticationRecord = authrecord, .AuthorityHost = New Uri("https://login.microsoftonline.com"), .TokenCachePersistenceOptions = tokencacheoptions}
    Public credential As New InteractiveBrowserCredential(clioptions)
    ''' <summary>
    ''' The ARM scope is used for the management token. scope2 asks for a Graph token. Both include
    ''' offline_access.
    ''' </summary>
    Public scope As String() = New String() _
                                {"https://management.core.windows.net/.default", "offline_access"}
    Public scope2 As String() = New String() _
                                {"https://graph.microsoft.com/.default", "offline_access"}
    ''' <summary>
    ''' Built here with no tenant. Azauth rebuilds tokenARM with the authenticated tenant, and
    ''' rebuilds tokenAZ with scope2 in place of scope, before any token is requested.
    ''' </summary>
    Public tokenARM As TokenRequestContext = New TokenRequestContext(scope, Nothing, Nothing, Nothing, True, False)
    Public tokenAZ = New TokenRequestContext(scope, Nothing, Nothing, Nothing, True, False)
    Public creds As New AccessToken
    Public creds2 As New AccessToken
    ''' <summary>
    ''' Set to "True" only by the bypassauth command-line argument. It makes AuthAzure skip the
    ''' interactive login in Azauth.
    ''' </summary>
    Private BypassAuth As String = "False"
    Private jobcount As Integer = 0
    Private openconfig = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The startup order matters. The runspace pools come first, because Lcheck and AuthAzure need
    ''' no pool but every PowerShell call does. Then the license check, then Azure sign-in, and last
    ''' the tenant box, which reads the tenant ID that sign-in set.
    ''' </summary>
    Private Sub Form1_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        Me.Cursor = Cursors.WaitCursor

        ' args(0) is the executable path, so the first user argument is args(1). It is compared in
        ' lower case, so "BypassAuth" also matches.
        Dim args As String() = Environment.GetCommandLineArgs()
        If args.Length > 1 Then
            If LCase(args(1).ToString) = "bypassauth" Then
                BypassAuth = "True"
                LabARMExp.Text = "Bypass"
                LabAADExp.Text = "Bypass"
            End If
        End If


        Try

            ' The query pool grows from 2 to 5 runspaces. The job pool is fixed at 6 and gives
            ' each invocation a new thread. If either pool fails to open, load stops before the
            ' panels, license or sign-in are set up.
            AZrs = RunspaceFactory.CreateRunspacePool(2, 5)
            PS.RunspacePool = AZrs
            AZrs.Open()
            AZrsJob = RunspaceFactory.CreateRunspacePool(6, 6)
            AZrsJob.ThreadOptions = PSThreadOptions.UseNewThread
            PS2.RunspacePool = AZrsJob
            PS3.RunspacePool = AZrsJob
            PS4.RunspacePool = AZrsJob
            PS5.RunspacePool = AZrsJob
            PS6.RunspacePool = AZrsJob
            AZrsJob.Open()
            AutoRefreshWorker.WorkerSupportsCancellation = True

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
            Exit Sub
        End Try

        ' Every feature panel starts hidden, and only BasePanel shows until a tree node is
        ' selected.
        VMPanel.Visible = False
        ImagePanel.Visible = False
        SnapshotPanel.Visible = False
        VSSPanel.Visible = False
        AutoMatePanel.Visible = False
        ServPrincePanel.Visible = False
        BasePanel.SendToBack()
        BasePanel.Visible = True
        AppVersion.Text = Application.ProductVersion

        ' The machine-wide folder is copied over the per-user folder on each start with overwrite
        ' on, so per-user copies of the same files are replaced. A failed copy is ignored apart
        ' from the cursor reset.
        Dim mcsource As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData).ToString & "\Quavavex"
        Dim muDest As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).ToString & "\Quavavex"

        Try
            If Directory.Exists(mcsource) Then My.Computer.FileSystem.CopyDirectory(mcsource, muDest, True)
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try


        ' Lcheck reads the license file from currdir. This is the process working directory, not
        ' always the executable's folder.
        currdir = System.Environment.CurrentDirectory

        Me.Cursor = Cursors.Default
        Me.Cursor = Cursors.WaitCursor
        Lcheck()

        If LicValid = "True" Then
            CreateAZCGImage.Visible = True
        End If

        Me.Cursor = Cursors.Default

        ' AuthAzure can close the form and call Application.Exit on failure. Its return value is
        ' not checked, so the lines below still run in that case.
        AuthAzure()

        Try
            ' strTenantID comes from AuthAzure or Azauth. If sign-in failed before it was set,
            ' this adds whatever value it already holds.
            CBTenantID.Items.Add(strTenantID)
            CBTenantID.Text = strTenantID

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

        Me.Cursor = Cursors.Default
        ConfigPanel.Visible = True
        results = Nothing
        Try
            GC.Collect()
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Starts in the Free state, so an early Exit Function or an exception leaves the form showing
    ''' Free. The decoded license file gives an expiry time in Unix seconds, an expected company
    ''' name and an expected registration code. Each is then compared with the registry or with user
    ''' input.
    ''' </summary>
    Function Lcheck()
        Dim regrev As String = ""
        Dim regcomp As String = ""
        LicValid = "False"
        LICStatus.Text = "Free"
        LICStatus.ForeColor = Color.Green
        LabAVDLic.Text = "Free"

        Try
            ' Only the first line of the license file is used, with its first 10 characters
            ' dropped. A missing or empty file, or bad Base64, throws into the catch and leaves
            ' the Free state.
            Dim xlic As String = File.ReadLines(currdir & "\AVDManage.lic").First.Substring(10)

            Dim blbrev As Byte() = Convert.FromBase64String(xlic)
            Dim strrev As String = System.Text.Encoding.UTF8.GetString(blbrev)
            Dim strparts() As String = strrev.Split({"|"c})

            Dim blbrev2 As Byte() = Convert.FromBase64String(strparts(1))
            Dim strrev2 As String = System.Text.Encoding.UTF8.GetString(blbrev2)
            Dim arr As Array = strrev2.ToCharArray()
            Array.Reverse(arr)
            Dim revname As String = New String(CType(arr, Char()))

            Dim slic As String = strparts(0).Substring((strparts(0).Length) - 24)
            Dim carr2rev As Array = slic.ToCharArray()
            Dim actuallic As String = New String(CType(carr2rev, Char()))
            Dim actualliclodrow As String = actuallic.Substring(20) & actuallic.Substring(8, 4)

            Dim WPK6 As String = strparts(0).Substring(9)
            Dim WPK6a As String = WPK6.Substring(0, WPK6.Length - 24)
            WPK6a = WPK6a.Replace("LIC", ".")
            WPK6a = WPK6a.Replace("!_CLI", "")
            Dim carr2 As Array = WPK6a.ToCharArray()
            Array.Reverse(carr2)
            Dim dtstr As String = (New String(CType(carr2, Char())))
            dtstr = dtstr.Substring(0, InStr(dtstr, ".") - 1)
            Dim dt1 As String = dtstr
            Dim dt2 As Long = Convert.ToInt64(dt1)

            ' Both dates go through ToLongDateString and back to Date, so the times are dropped
            ' and the day difference below compares whole days.
            Dim exp As Date = DateTimeOffset.FromUnixTimeSeconds(dt2).DateTime.ToLongDateString
            Dim now As Date = System.DateTime.Now.ToLongDateString

            ' A license whose expiry is more than 369 days after today is rejected at once.
            ' regcomp is still empty here, so the company label is blank.
            If DateDiff(DateInterval.Day, now, exp) > 369 Then
                LicValid = "False"
                LICStatus.Text = "Free"
                LICStatus.ForeColor = Color.Green
                LabAVDLic.Text = "Invalid License"
                LabAVDLic.ForeColor = Color.Red
                LabAVDLicComp.Text = regcomp
                LabelLicTo.Visible = True
                LabAVDLicComp.Visible = True
                Exit Function
            End If


            ' The current user's key is checked first, then the local machine key. Only when both
            ' are missing is the user prompted, and the answer is saved under the current user. A
            ' cancelled InputBox returns an empty string and saves nothing.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "RegisteredTo", Nothing) <> Nothing Then
                regcomp = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "RegisteredTo", Nothing).ToString
            ElseIf My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "RegisteredTo", Nothing) <> Nothing Then
                regcomp = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "RegisteredTo", Nothing).ToString
            Else
                Dim input As String = InputBox("Please enter the name of the Registered Company.", "Registered Company")
                If input.Length > 0 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "RegisteredTo", input)
                    regcomp = input
                End If
            End If

            ' On a mismatch the user gets one more prompt. The new value is saved even if it still
            ' does not match, and the check below decides.
            If regcomp <> revname Then
                Dim input As String = InputBox("Please enter the name of the valid Registered Company.", "Registered Company")
                If input.Length > 0 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "RegisteredTo", input)
                    regcomp = input
                End If
            End If

            If regcomp <> revname Then
                LicValid = "False"
                LICStatus.Text = "Free"
                LICStatus.ForeColor = Color.Green
                LabAVDLic.Text = "Invalid Company"
                LabAVDLic.ForeColor = Color.Red
                LabAVDLicComp.Text = regcomp
                LabelLicTo.Visible = True
                LabAVDLicComp.Visible = True
                Exit Function
            End If

            ' The registration code is looked up in the same order as the company name: current
            ' user, then local machine, then a prompt.
            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "License", Nothing) <> Nothing Then
                regrev = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "License", Nothing).ToString
            ElseIf My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "License", Nothing) <> Nothing Then
                regrev = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "License", Nothing).ToString
            Else
                Dim input As String = InputBox("Please enter the registration code.", "Registration Code")
                If input.Length > 0 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "License", input)
                    regrev = input
                End If
            End If

            ' On a mismatch the user gets one more prompt here too, and the value is saved before
            ' it is checked again.
            If regrev <> actualliclodrow Then
                Dim input As String = InputBox("Please enter a valid registration code.", "Registration Code")
                If input.Length > 0 Then
                    My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\Quavavex\AVDManage\Config", "License", input)
                    regrev = input
                End If
            End If

            If regrev <> actualliclodrow Then
                LicValid = "False"
                LICStatus.Text = "Free"
                LICStatus.ForeColor = Color.Green
                LabAVDLic.Text = "Invalid Registration Code"
                LabAVDLic.ForeColor = Color.Red
                LabAVDLicComp.Text = regcomp
                LabelLicTo.Visible = True
                LabAVDLicComp.Visible = True
                Exit Function
            End If

            ' now is local midnight with an unspecified Kind. Subtracting the UTC epoch ignores
            ' Kind, so now2 is the seconds from the epoch to today's midnight. For example, an
            ' expiry 36000 seconds after that midnight gives dt2 > now2, so the license stays
            ' valid for all of that day.
            Dim now2 As Long = (now - New Date(1970, 1, 1, 0, 0, 0, DateTimeKind.Utc)).TotalSeconds

            If dt2 > now2 Then
                LicValid = "True"
                LICStatus.Text = "Plus: " & exp.ToString("d MMMM yyyy")
                LICStatus.ForeColor = Color.Green
                LabAVDLic.Text = "Plus: " & exp.ToString("d MMMM yyyy")
                LabAVDLic.ForeColor = Color.Green
                LabAVDLicComp.Text = regcomp
                LabelLicTo.Visible = True
                LabAVDLicComp.Visible = True
            Else
                LicValid = "False"
                LICStatus.Text = "Free"
                LICStatus.ForeColor = Color.Green
                LabAVDLic.Text = "Expired: " & exp.ToString("d MMMM yyyy")
                LabAVDLic.ForeColor = Color.Red
                ' These labels are hidden only for a moment. The lines after the Try show them
                ' again.
                LabelLicTo.Visible = False
                LabAVDLicComp.Visible = False
            End If


        Catch ex As Exception
            ' Any failure in parsing, reading a file or the registry ends here without a message,
            ' and the license counts as Free.
            LicValid = "False"
            LICStatus.Text = "Free"
            LICStatus.ForeColor = Color.Green
            LabAVDLic.Text = "Free"

            LabAVDLicComp.Text = regcomp
            LabelLicTo.Visible = True
            LabAVDLicComp.Visible = True
        End Try


        ' These lines run on every path that reaches the end of the Try, the expired branch
        ' included. They do not run after the Exit Function branches.
        LabAVDLicComp.Text = regcomp
        LabelLicTo.Visible = True
        LabAVDLicComp.Visible = True

        Try
            GC.Collect()
        Catch ex As Exception

        End Try

    End Function


    ''' <summary>
    ''' Checks that the seven Az modules are installed, then signs in through Azauth unless
    ''' bypassed, and reads the tenant, user and domain from Get-AzAccessToken. Every failure path
    ''' closes the form and exits the application.
    ''' </summary>
    Function AuthAzure()
        Dim VarAZlogintimeout As Integer
        ' A login timeout in the registry is read only from the local machine key. Values under 60
        ' are raised to 60, and when none is set the default is 120.
        If My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "LoginTimeout", Nothing) <> Nothing Then
            VarAZlogintimeout = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Quavavex\AVDManage\Config", "LoginTimeout", Nothing).ToString
        Else
            VarAZlogintimeout = 120
        End If
        If VarAZlogintimeout < 60 Then
            VarAZlogintimeout = 60
        End If

        Try
            ' Sort-Object -Unique by name makes several installed versions of a module count once.
            ' So pscount reaches 7 only when each required module is present. For example, with
            ' Az.Network missing the count is 6, and the app exits.
            PS.AddScript("$ProgressPreference='SilentlyContinue';Get-Module -ListAvailable az.accounts, az.compute, az.desktopvirtualization, az.automation, az.resources, az.network, az.managedserviceidentity | Sort-Object Name -Unique")
            results = PS.Invoke()
            PS.Commands.Clear()

            Dim pscount As Integer = 0
            For Each psmod As PSObject In results
                Select Case LCase(psmod.Members.Item("Name").Value.ToString)
                    Case "az.compute"
                        pscount += 1
                    Case "az.desktopvirtualization"
                        pscount += 1
                    Case "az.resources"
                        pscount += 1
                    Case "az.accounts"
                        pscount += 1
                    Case "az.automation"
                        pscount += 1
                    Case "az.network"
                        pscount += 1
                    Case "az.managedserviceidentity"
                        pscount += 1
                End Select
            Next

            If pscount < 7 Then
                Me.Cursor = Cursors.Default
                MsgBox("Please ensure that all required Powershell Modules have been installed." & vbCrLf & "Az.Accounts, Az.Compute, Az.DesktopVirtualization, Az.Resources, Az.Automation, Az.Network, Az.ManagedServiceIdentity", MsgBoxStyle.OkOnly, "PowerShell Modules")
                Close()
                Application.Exit()
                Exit Function
            End If

            results = Nothing

            ' With bypass on, no login happens. Get-AzAccessToken then depends on an Az context
            ' already present for the user, and with none it fails or returns nothing, and the app
            ' exits.
            If BypassAuth = "False" Then
                If Azauth() <> "Complete" Then Exit Function
            End If
            PS.AddScript("Get-AzAccessToken")
            results = PS.Invoke()
            PS.Commands.Clear()

            If results.Count < 1 Then
                MsgBox("Unable to acquire Access Token. Exit." & vbCrLf & vbCrLf & "If bypassing authentication, please authenticate manually by running Connect-AZAccount before launching AVDManage.", MsgBoxStyle.OkOnly, "Azure Authentication")
                Me.Cursor = Cursors.Default
                Close()
                Application.Exit()
            Else
                strTenantID = results.Item(0).Members.Item("TenantId").Value.ToString
                strusername = results.Item(0).Members.Item("UserID").Value.ToString
                UserID.Text = strusername
                AZDomain = results.Item(0).Members.Item("UserID").Value.ToString.Split("@").Last
            End If

        Catch ex As Exception
            ' An error from any step above, including Azauth, ends with the same exit message and
            ' the application closing.
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox("Unable to acquire Access Token. Exit." & vbCrLf & vbCrLf & "If bypassing authentication, please authenticate manually by running Connect-AZAccount before launching AVDManage." & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Azure Authentication")
            Close()
            Application.Exit()
        End Try

        results = Nothing

        Try
            GC.Collect()
        Catch ex As Exception
            results = Nothing
        End Try

        Me.Cursor = Cursors.Default

        Return 0

    End Function

    Private Function GetMainWindowHandle() As Object
        Return Me.Handle
    End Function

    ''' <summary>
    ''' Signs in interactively, saves the authentication record, and then gets ARM and Graph tokens
    ''' for the tenant from that record. Both tokens go to Connect-AzAccount, so later Az cmdlets in
    ''' the PS session use them. It returns "Complete" or, after asking the application to exit,
    ''' "Failed".
    ''' </summary>
    Function Azauth()
        Try
            If (File.Exists(AUTH_RECORD_PATH)) Then
                Using authRecordStream As FileStream = New FileStream(AUTH_RECORD_PATH, FileMode.Open, FileAccess.Read)
                    authrecord = AuthenticationRecord.Deserialize(authRecordStream)
                End Using
            End If

            ' Authenticate prompts the user in the browser. FileMode.Create below replaces any
            ' earlier record, but the folder must already exist or the FileStream throws and the
            ' app exits.
            authrecord = credential.Authenticate(tokenARM)

            Using fs As FileStream = New FileStream(AUTH_RECORD_PATH, FileMode.Create, FileAccess.Write)
                authrecord.Serialize(fs)
            End Using

            Dim strAuthUsername As String
            strAuthUsername = authrecord.Username.ToString()

            Dim strAuthTID As String
            strAuthTID = authrecord.TenantId.ToString()

            strTenantID = strAuthTID

            clioptions.AuthorityHost = New Uri("https://login.microsoftonline.com/" & strAuthTID & "/oauth2/v2.0/token")
            clioptions.AuthenticationRecord = authrecord
            clioptions.TenantId = strAuthTID

            ' Both contexts are rebuilt with the authenticated tenant ID, so both tokens come from
            ' that tenant. Their expiry times are shown on the labels and kept in ARMtokenexpires
            ' and AZTokenExpires.
            tokenARM = New TokenRequestContext(scope, Nothing, Nothing, strAuthTID, True, False)
            creds = credential.GetToken(tokenARM)
            LabARMExp.Text = creds.ExpiresOn.DateTime.ToString
            ARMtokenexpires = creds.ExpiresOn

            tokenAZ = New TokenRequestContext(scope2, Nothing, Nothing, strAuthTID, True, False)
            creds2 = credential.GetToken(tokenAZ)
            LabAADExp.Text = creds2.ExpiresOn.DateTime.ToString
            AZTokenExpires = creds2.ExpiresOn

            ' The values are passed as parameters, not built into a script string, so the tokens
            ' and account ID need no quoting. Force is added as a switch with no value.
            PS.AddCommand("Connect-AzAccount").AddParameter("Scope", "CurrentUser").AddParameter("AccountId", strAuthUsername).AddParameter("AccessToken", creds.Token).AddParameter("TenantId", strAuthTID).AddParameter("MicrosoftGraphAccessToken", creds2.Token).AddParameter("Force")
            results = PS.Invoke()
            PS.Commands.Clear()

        Catch ex As Exception
            ' Returning "Failed" makes AuthAzure stop before Get-AzAccessToken, after the exit has
            ' already been requested here.
            PS.Commands.Clear()
            Me.Cursor = Cursors.Default
            MsgBox("Unable to acquire Access Token. Exit." & vbCrLf & ex.Message, MsgBoxStyle.OkOnly, "Azure Authentication")
            Close()
            Application.Exit()
            Return "Failed"
        End Try

        Return "Complete"

    End Function

End Class
