''' <summary>
''' Runs the built program as its own process under mono with the argument auto, against a local
''' SMTP test server. It checks that the program ends on its own within a minute with exit code 0.
''' It then checks that the mailed report reaches both addresses, names the machine in its subject
''' and carries the session table header.
''' </summary>
Public Class AutoReportTests
    Inherits ProgramTest

    <Fact>
    Public Sub AutoEmailsTheSessionReportAndEnds()
        Dim sProgram As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UserSessions.exe")
        Using oServer As New SmtpTestServer()
            ' The child process computes its settings path from its own folder and assembly name,
            ' so the settings must be written there and not in the test's temporary folder.
            gsIniFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "UserSessions.ini")
            SetSettings("127.0.0.1", CStr(oServer.Port), "", "", "from@mail.example", "one@mail.example;two@mail.example", False)
            Try
                SaveSettings()
                Using oRun As Process = Process.Start(New ProcessStartInfo("mono", """" & sProgram & """ auto") With {.UseShellExecute = False})
                    Dim bEnded As Boolean = oRun.WaitForExit(60000)
                    If Not bEnded Then oRun.Kill()
                    Assert.True(bEnded)
                    Assert.Equal(0, oRun.ExitCode)
                End Using
            Finally
                ' This runs in Finally so a settings file left beside the program cannot change
                ' later runs.
                File.Delete(gsIniFile)
            End Try
            Dim sMail As String = oServer.WaitForMessage()
            ' The semicolon-separated list given to SetSettings is expected to arrive as one
            ' comma-separated To header.
            Assert.Contains("To: one@mail.example, two@mail.example", sMail)
            Assert.Contains("Subject: User Sessions on " & Environment.MachineName, sMail)
            Assert.Matches("USERNAME +SESSIONNAME +ID +STATE", sMail)
        End Using
    End Sub

End Class
