' Stand-in for PowerShell's runspace pool: Open starts one pwsh process, kept for the pool's life,
' that reads a pipeline a line, runs it in its own global scope and replies with the output as
' CliXml. Every PowerShell object on the pool runs there, one Invoke at a time, so variables and
' background jobs are shared as in one runspace.
Imports System.Collections.ObjectModel
Imports System.Diagnostics
Imports System.Text

Namespace System.Management.Automation.Runspaces

    Public Enum PSThreadOptions
        [Default]
        UseNewThread
        ReuseThread
        UseCurrentThread
    End Enum

    Public Enum RunspacePoolAvailability
        None
        Available
        InUse
    End Enum

    Public NotInheritable Class RunspaceFactory
        Private Sub New()
        End Sub

        Public Shared Function CreateRunspacePool(minRunspaces As Integer, maxRunspaces As Integer) As RunspacePool
            Return New RunspacePool
        End Function
    End Class

    Public Class RunspacePool
        Private Const Marker As String = ChrW(1) & "AVDSMA" & ChrW(1)

        ' Requests and replies are base64 on one line each, so Write-Host text around a reply
        ' cannot corrupt it; a terminating error replies ER: with PowerShell's message.
        Private Const ReplyLoop As String =
"function __avdValue($v) {
  if ($v -is [System.Collections.IDictionary]) { return [scriptblock]::Create($v['sb']) }
  if ($v -is [System.Collections.IList]) { return ,[object[]]@(foreach ($i in $v) { __avdValue $i }) }
  return $v
}
while ($null -ne ($__avdLine = [Console]::In.ReadLine())) {
  try {
    $__avdReq = [Text.Encoding]::UTF8.GetString([Convert]::FromBase64String($__avdLine)) | ConvertFrom-Json -AsHashtable -NoEnumerate -DateKind String
    $__avdText = for ($__avdI = 0; $__avdI -lt $__avdReq.Count; $__avdI++) {
      if ($__avdReq[$__avdI].ContainsKey('s')) {
        Set-Variable ""__avdS$__avdI"" ([scriptblock]::Create($__avdReq[$__avdI].s)); Set-Variable ""__avdA$__avdI"" (__avdValue $__avdReq[$__avdI].a)
        "". `$__avdS$__avdI @__avdA$__avdI""
      } else {
        $__avdP = @{}; foreach ($__avdKV in $__avdReq[$__avdI].p) { $__avdP[$__avdKV[0]] = __avdValue $__avdKV[1] }
        Set-Variable ""__avdP$__avdI"" $__avdP; Set-Variable ""__avdN$__avdI"" $__avdReq[$__avdI].c
        ""& `$__avdN$__avdI @__avdP$__avdI""
      }
    }
    $__avdOut = @(. ([scriptblock]::Create($__avdText -join ' | ')))
    $__avdReply = 'OK:' + [Convert]::ToBase64String([Text.Encoding]::UTF8.GetBytes([System.Management.Automation.PSSerializer]::Serialize($__avdOut, 6)))
  } catch {
    $__avdReply = 'ER:' + [Convert]::ToBase64String([Text.Encoding]::UTF8.GetBytes($_.Exception.Message))
  }
  [Console]::Out.WriteLine(""`u{1}AVDSMA`u{1}"" + $__avdReply); [Console]::Out.Flush()
}"

        Private pwsh As Process

        Public Property ThreadOptions As PSThreadOptions

        Public ReadOnly Property RunspacePoolAvailability As RunspacePoolAvailability
            Get
                Return If(pwsh IsNot Nothing AndAlso Not pwsh.HasExited, RunspacePoolAvailability.Available, RunspacePoolAvailability.None)
            End Get
        End Property

        Public Sub Open()
            Dim start As New ProcessStartInfo("pwsh", "-NoLogo -NoProfile -NonInteractive -EncodedCommand " & Convert.ToBase64String(Encoding.Unicode.GetBytes(ReplyLoop))) With {
                .UseShellExecute = False, .RedirectStandardInput = True, .RedirectStandardOutput = True,
                .RedirectStandardError = True, .StandardOutputEncoding = Encoding.UTF8}
            pwsh = Process.Start(start)
            AddHandler pwsh.ErrorDataReceived, Sub(s, e) Debug.WriteLine(e.Data)
            pwsh.BeginErrorReadLine()
        End Sub

        Friend Function Run(request As String) As Collection(Of PSObject)
            SyncLock Me
                pwsh.StandardInput.WriteLine(Convert.ToBase64String(Encoding.UTF8.GetBytes(request)))
                pwsh.StandardInput.Flush()
                Do
                    Dim line = pwsh.StandardOutput.ReadLine()
                    If line Is Nothing Then Throw New RuntimeException("PowerShell has exited.")
                    Dim at = line.IndexOf(Marker)
                    If at >= 0 Then
                        Dim reply = line.Substring(at + Marker.Length)
                        Dim text = Encoding.UTF8.GetString(Convert.FromBase64String(reply.Substring(3)))
                        If reply.StartsWith("ER:") Then Throw New RuntimeException(text)
                        Return CliXml.Read(text)
                    End If
                Loop
            End SyncLock
        End Function
    End Class

End Namespace
