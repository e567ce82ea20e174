' Stand-in for Windows' quser.exe: prints the user sessions that `who -u` lists, in quser's columns.
Imports System.Text.RegularExpressions

Module Program

    Private Const msFormat As String = " {0,-22}{1,-17}{2,4}  {3,-8}{4,9}  {5}"

    Function Main() As Integer
        Dim oStart As New ProcessStartInfo("who", "-u") With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim sOutput As String
        Using oWho As Process = Process.Start(oStart)
            sOutput = oWho.StandardOutput.ReadToEnd()
            oWho.WaitForExit()
        End Using

        ' who -u: name, line, logon time, idle time, process id, then an optional (comment).
        Dim oLine As New Regex("^(\S+)\s+(\S+)\s+(.+?)\s+(\S+)\s+(\d+)(\s+\(.*\))?$")
        Console.WriteLine(msFormat, "USERNAME", "SESSIONNAME", "ID", "STATE", "IDLE TIME", "LOGON TIME")
        For Each sLine As String In sOutput.Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            Dim oMatch As Match = oLine.Match(sLine.Trim)
            If oMatch.Success Then
                Console.WriteLine(msFormat, oMatch.Groups(1).Value, oMatch.Groups(2).Value, oMatch.Groups(5).Value,
                                  "Active", oMatch.Groups(4).Value, oMatch.Groups(3).Value)
            End If
        Next
        Return 0
    End Function

End Module
