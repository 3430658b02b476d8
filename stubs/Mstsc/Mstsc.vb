' Stand-in for the Remote Desktop client (mstsc.exe): it connects to nothing and records what it
' was asked to connect to, one line per start, in the file named by AVDMANAGE_MSTSC_LOG
' (~/.avdmanage-mstsc.log when unset).
Imports System.IO

Module Mstsc
    Sub Main(args As String())
        Dim log = If(Environment.GetEnvironmentVariable("AVDMANAGE_MSTSC_LOG"), Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".avdmanage-mstsc.log"))
        File.AppendAllText(log, String.Join(" ", args) & Environment.NewLine)
    End Sub
End Module
