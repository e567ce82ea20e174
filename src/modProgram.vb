''' <summary>
''' Ties stored settings, an external process runner and the mail module together to report who is
''' logged on to this computer. LoadSettings fills the shared SMTP globals of the Email module from
''' the ini file, decrypting the password that SaveSettings encrypted. SendUserSessionsReport calls
''' LoadSettings first, then runs quser and mails its output. RunMyProcessAndReturnText captures a
''' program's standard output and is also used to delete a scheduled task through schtasks. Each
''' routine logs exceptions through WriteToErrorLog and reports failure by its result instead of
''' raising.
''' </summary>
Friend Module modProgram
    Private msModuleName As String = "modProgram"

    Public sEncryptionKey As String = "ENCRYPTION_KEY_PLACEHOLDER"

    ''' <summary>
    ''' Returns an empty string when encryption throws, so a failure saves an empty password.
    ''' </summary>
    Public Function EncryptString(ByVal sStringToEncrypt As String) As String
        Dim sRetVal As String = ""
        Try
            Dim oEncrypt As New Crypt_class(sEncryptionKey)
            sRetVal = oEncrypt.EncryptData(sStringToEncrypt)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "EncryptString", ex.Message, Erl)
        End Try
        Return sRetVal
    End Function

    Public Function DecryptString(ByVal sStringToDecrypt As String) As String
        Dim sRetVal As String = ""
        Try
            ' An empty value, such as a password never saved, is returned as is without building a
            ' decryptor.
            If sStringToDecrypt = "" Then Return sStringToDecrypt
            Dim oDecrypt As New Crypt_class(sEncryptionKey)
            sRetVal = oDecrypt.DecryptData(sStringToDecrypt)
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DecryptString", ex.Message, Erl)
        End Try
        Return sRetVal
    End Function

    Public Function SaveSettings() As Boolean
        Dim bRetVal As Boolean = False
        Try
            ' The password is stored only in encrypted form, and LoadSettings reverses this with
            ' DecryptString.
            writeIni("Settings", "gsSmtpPassword", EncryptString(gsSmtpPassword))
            writeIni("Settings", "gsSmtpPort", gsSmtpPort)
            writeIni("Settings", "gsSmtpServer", gsSmtpServer)
            writeIni("Settings", "gsSmtpUserName", gsSmtpUserName)
            writeIni("Settings", "gsSourceEmail", gsSourceEmail)
            writeIni("Settings", "gsTargetEmail", gsTargetEmail)
            ' The Boolean is written as text, which LoadSettings turns back with CBool.
            writeIni("Settings", "gbUseSSL", gbUseSSL)

            bRetVal = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdSave_Click", ex.Message, Erl)
        End Try
        Return bRetVal
    End Function

    Public Function LoadSettings() As Boolean
        Dim bRetVal As Boolean = False
        Try
            gsSmtpPassword = DecryptString(ReadIni("Settings", "gsSmtpPassword", ""))
            gsSmtpPort = ReadIni("Settings", "gsSmtpPort", "")
            gsSmtpServer = ReadIni("Settings", "gsSmtpServer", "")
            gsSmtpUserName = ReadIni("Settings", "gsSmtpUserName", "")
            gsSourceEmail = ReadIni("Settings", "gsSourceEmail", "")
            gsTargetEmail = ReadIni("Settings", "gsTargetEmail", "")
            ' A stored value that CBool cannot read throws here after the earlier fields are
            ' already assigned, and the function then returns False.
            gbUseSSL = CBool(ReadIni("Settings", "gbUseSSL", CStr(False)))

            bRetVal = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "LoadSettings", ex.Message, Erl)
        End Try
        Return bRetVal
    End Function

    Public Function RunMyProcessAndReturnText(ByVal sProcToRun As String, ByVal sArgument As String, ByRef sTextReturned As String, Optional ByVal TimeOutInSeconds As Long = 5, Optional ByVal bUseShell As Boolean = False) As Boolean
        Dim bRetVal As Boolean = False
        Try
            Try
                ' The parameter is reused as milliseconds, so the default 5 becomes 5000 for
                ' WaitForExit.
                TimeOutInSeconds = TimeOutInSeconds * 1000
                Dim objProcessStartInfo As New ProcessStartInfo
                objProcessStartInfo.FileName = sProcToRun
                objProcessStartInfo.UseShellExecute = bUseShell
                objProcessStartInfo.Arguments = sArgument
                objProcessStartInfo.RedirectStandardOutput = True
                objProcessStartInfo.RedirectStandardError = False
                objProcessStartInfo.WindowStyle = ProcessWindowStyle.Normal
                objProcessStartInfo.CreateNoWindow = True
                Dim objProcess As Process = Process.Start(objProcessStartInfo)
                ' ReadToEnd blocks until the process closes its output, so all output is read
                ' before the wait, and the timeout only bounds the time after that.
                sTextReturned = objProcess.StandardOutput.ReadToEnd()
                objProcess.WaitForExit(TimeOutInSeconds)
                objProcess.Dispose()
                objProcess = Nothing
                ' True means the process started and its output was read, not that it exited
                ' within the timeout or succeeded.
                bRetVal = True
            Catch ex As Exception
                WriteToErrorLog(msModuleName, "RunMyProcessAndReturnText" & vbNewLine & "FileName: " & sProcToRun & vbNewLine & "Arguments: " & sArgument, ex.Message, Erl)
                bRetVal = False
            End Try
        Finally
        End Try
        Return bRetVal
    End Function

    Public Function DeleteScheduledShutDownTask(ByRef sReturn As String, ByRef TaskName As String) As Boolean
        Dim bRetVal As Boolean = False
        Try
            Dim sCmd As String = Environment.GetFolderPath(Environment.SpecialFolder.System) & "\SCHTASKS.exe"
            ' Quotes typed in the name are stripped so the name stays one quoted argument inside
            ' the fixed task folder.
            Dim sArg As String = " /Delete /F /TN " & Chr(34) & "Zaldatia\" & Replace(TaskName, Chr(34), "") & Chr(34)
            If RunMyProcessAndReturnText(sCmd, sArg, sReturn) Then
                ' Success is judged only by schtasks printing something to standard output, and
                ' empty output counts as failure.
                If sReturn = "" Then
                Else
                    bRetVal = True
                End If
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "DeleteScheduledShutDownTask", ex.Message, Erl)
        End Try
        Return bRetVal
    End Function

    ''' <summary>
    ''' The date in the system's regional short-date format, which is how schtasks reads /SD; with
    ''' the regional short time after it when bIncludeTime is True.
    ''' </summary>
    Public Function FormatDateToWindowsAsString(ByVal dDate As Date, ByVal bIncludeTime As Boolean) As String
        Dim oFormat As Globalization.DateTimeFormatInfo = Globalization.CultureInfo.CurrentCulture.DateTimeFormat
        Dim sFormat As String = oFormat.ShortDatePattern
        ' For a culture with the patterns M/d/yyyy and h:mm tt, the format becomes M/d/yyyy h:mm
        ' tt.
        If bIncludeTime Then sFormat = sFormat & " " & oFormat.ShortTimePattern
        Return dDate.ToString(sFormat, oFormat)
    End Function

    ''' <summary>
    ''' The run of the scheduled task: emails, with the saved settings, what quser prints of the user
    ''' sessions on this computer.
    ''' </summary>
    Public Function SendUserSessionsReport() As Boolean
        Dim bRetVal As Boolean = False
        Try
            Dim sSessions As String = ""
            ' AndAlso skips quser when the settings fail to load, and whatever quser prints
            ' becomes the mail body unchanged.
            If LoadSettings() AndAlso RunMyProcessAndReturnText(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\quser.exe", "", sSessions) Then
                bRetVal = SendMyEmail("User Sessions on " & Environment.MachineName, sSessions)
            End If
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "SendUserSessionsReport", ex.Message, Erl)
        End Try
        Return bRetVal
    End Function

End Module
