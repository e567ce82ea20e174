Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test works on its own settings file and error log, in a new temporary folder.
''' </summary>
Public MustInherit Class ProgramTest
    ''' <summary>
    ''' A random name under the temporary folder gives each test instance its own place for files.
    ''' </summary>
    Protected ReadOnly msFolder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' Assembly-wide parallelization is turned off, because these paths and the settings are shared
    ''' module globals that every test overwrites here.
    ''' </summary>
    Protected Sub New()
        Directory.CreateDirectory(msFolder)
        gsIniFile = Path.Combine(msFolder, "UserSessions.ini")
        gsErrorLogFile = Path.Combine(msFolder, "UserSessions_ErrorLog.txt")
        Environment.SetEnvironmentVariable("SCHTASKS_DIR", Path.Combine(msFolder, "tasks"))
        SetSettings("", "", "", "", "", "", False)
    End Sub

    Protected Shared Sub SetSettings(sServer As String, sPort As String, sUser As String, sPassword As String, sFrom As String, sTo As String, bSSL As Boolean)
        gsSmtpServer = sServer : gsSmtpPort = sPort : gsSmtpUserName = sUser : gsSmtpPassword = sPassword
        gsSourceEmail = sFrom : gsTargetEmail = sTo : gbUseSSL = bSSL
    End Sub

    Protected Function ErrorLog() As String
        Return If(File.Exists(gsErrorLogFile), File.ReadAllText(gsErrorLogFile), "")
    End Function

    Friend Shared Function FreePort() As Integer
        ' Port 0 lets the system choose an unused port, which is read back once the listener has
        ' started.
        Dim oListener As New TcpListener(IPAddress.Loopback, 0)
        oListener.Start()
        FreePort = CType(oListener.LocalEndpoint, IPEndPoint).Port
        oListener.Stop()
    End Function

    ''' <summary>
    ''' Calls a control's protected event method, as a mouse on the screen would.
    ''' </summary>
    Protected Shared Sub Raise(oControl As Control, sMethod As String, oArgs As EventArgs)
        ' Control's On… event methods are protected, so they can only be reached through
        ' reflection with NonPublic.
        oControl.GetType().GetMethod(sMethod, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oControl, {oArgs})
    End Sub

    ''' <summary>
    ''' Clicks the button while closing every message box it opens; returns how many there were.
    ''' </summary>
    Protected Shared Function ClickClosingMessageBoxes(oButton As Button) As Integer
        Dim iBoxes As Integer = 0
        ' A Windows Forms timer ticks on the UI thread inside the message box's modal loop, so it
        ' can close the box while PerformClick is still waiting.
        Using oTimer As New Timer With {.Interval = 100}
            AddHandler oTimer.Tick, Sub()
                                        ' Boxes are recognised by type name, so only message boxes
                                        ' shown as forms in Application.OpenForms are counted.
                                        ' ToList copies the set first, so closing a box does not
                                        ' change the collection being walked.
                                        For Each oBox As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                                            iBoxes += 1
                                            oBox.Close()
                                        Next
                                    End Sub
            oTimer.Start()
            oButton.PerformClick()
        End Using
        Return iBoxes
    End Function
End Class

''' <summary>
''' Debian's aiosmtpd on a free loopback port; what it receives is printed to its output.
''' </summary>
Public Class SmtpTestServer
    Implements IDisposable
    Public ReadOnly Port As Integer = ProgramTest.FreePort()
    Private ReadOnly moServer As Process
    Private ReadOnly moOutput As New Text.StringBuilder

    Public Sub New()
        ' -u makes Python write each line at once, so the output handler sees a message as soon as
        ' it arrives. -n and -l keep the server unprivileged and on this loopback port.
        moServer = New Process With {.StartInfo = New ProcessStartInfo("/usr/bin/python3", $"-u -m aiosmtpd -n -l 127.0.0.1:{Port}") With {.UseShellExecute = False, .RedirectStandardOutput = True}}
        AddHandler moServer.OutputDataReceived, Sub(s, e)
                                                    SyncLock moOutput
                                                        moOutput.AppendLine(e.Data)
                                                    End SyncLock
                                                End Sub
        moServer.Start()
        moServer.BeginOutputReadLine()
        ' The constructor returns once a TCP connection succeeds, or after WaitFor's 30 seconds if
        ' it never does.
        WaitFor(Function()
                    Try
                        Using oClient As New TcpClient("127.0.0.1", Port)
                            Return True
                        End Using
                    Catch ex As SocketException
                        Return False
                    End Try
                End Function)
    End Sub

    Public Function WaitForMessage() As String
        ' aiosmtpd's default handler ends each printed message with a line containing END MESSAGE.
        WaitFor(Function() Received().Contains("END MESSAGE"))
        Return Received()
    End Function

    Private Function Received() As String
        SyncLock moOutput
            Return moOutput.ToString()
        End SyncLock
    End Function

    ''' <summary>
    ''' WaitFor gives up silently after 30 seconds, leaving the caller's assertions to report what
    ''' is missing.
    ''' </summary>
    Private Shared Sub WaitFor(bDone As Func(Of Boolean))
        Dim dEnd As Date = Now.AddSeconds(30)
        While Not bDone() AndAlso Now < dEnd
            Threading.Thread.Sleep(100)
        End While
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        moServer.Kill()
        moServer.Dispose()
    End Sub
End Class
