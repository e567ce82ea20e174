''' <summary>
''' Drives frmConfig the way a user would: opening it with and without saved settings, saving,
''' cancelling, filling in the defaults and sending a test mail. Each result is checked on the
''' controls, in the settings file or in the error log. The settings file and error log are the
''' fresh ones that ProgramTest sets up for each test, so none of these tests sees another's file.
''' </summary>
Public Class ConfigWindowTests
    Inherits ProgramTest

    ''' <summary>
    ''' DoEvents lets the form's load handling run before the caller reads the fields.
    ''' </summary>
    Private Shared Function OpenConfig() As frmConfig
        Dim oForm As New frmConfig()
        oForm.Show()
        Application.DoEvents()
        Return oForm
    End Function

    <Fact>
    Public Sub OpensEmptyWithoutSettingsAndFilledWithSavedOnes()
        Using oForm As frmConfig = OpenConfig()
            Assert.Equal("", oForm.txtSmtpServer.Text)
            Assert.Equal("", oForm.txtSmtpPassword.Text)
            Assert.False(oForm.chkUseSSL.Checked)
        End Using

        ' A quote, a space and a semicolon in the password test that it survives encryption and
        ' the settings file unchanged.
        SetSettings("mail.example", "25", "reporter", "pa""ss w;rd", "from@mail.example", "a@mail.example;b@mail.example", True)
        Assert.True(SaveSettings())
        ' The globals are cleared so the values the form shows can only come from the file.
        SetSettings("", "", "", "", "", "", False)
        Using oForm As frmConfig = OpenConfig()
            Assert.Equal("mail.example", oForm.txtSmtpServer.Text)
            Assert.Equal("25", oForm.txtSmtpPort.Text)
            Assert.Equal("reporter", oForm.txtSmtpUser.Text)
            Assert.Equal("pa""ss w;rd", oForm.txtSmtpPassword.Text)
            Assert.Equal("from@mail.example", oForm.txtFromAddress.Text)
            Assert.Equal("a@mail.example;b@mail.example", oForm.txtToAddresses.Text)
            Assert.True(oForm.chkUseSSL.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub SaveWritesEveryFieldWithThePasswordEncryptedAndCloses()
        ' This is not in a Using block, because Save is expected to close and dispose the form
        ' itself.
        Dim oForm As frmConfig = OpenConfig()
        oForm.txtSmtpServer.Text = "mail.example"
        oForm.txtSmtpPort.Text = "587"
        oForm.txtSmtpUser.Text = "reporter"
        oForm.txtSmtpPassword.Text = "se=cret"
        oForm.txtFromAddress.Text = "from@mail.example"
        oForm.txtToAddresses.Text = "to@mail.example"
        oForm.chkUseSSL.Checked = True
        oForm.cmdSave.PerformClick()
        Assert.True(oForm.IsDisposed)

        Dim sFile As String = File.ReadAllText(gsIniFile)
        Assert.Contains("gsSmtpServer=mail.example", sFile)
        Assert.Contains("gbUseSSL=True", sFile)
        ' Encrypted Base64 text may end in "=" padding. ReadIni keeps everything after the first
        ' "=", so an encrypted value that contains it still reads back whole.
        Assert.DoesNotContain("se=cret", sFile)
        SetSettings("", "", "", "", "", "", False)
        Assert.True(LoadSettings())
        Assert.Equal({"mail.example", "587", "reporter", "se=cret", "from@mail.example", "to@mail.example"},
                     {gsSmtpServer, gsSmtpPort, gsSmtpUserName, gsSmtpPassword, gsSourceEmail, gsTargetEmail})
        Assert.True(gbUseSSL)
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutSaving()
        Dim oForm As frmConfig = OpenConfig()
        oForm.txtSmtpServer.Text = "mail.example"
        oForm.cmdCancel.PerformClick()
        Assert.True(oForm.IsDisposed)
        ' No settings file appears, because gsIniFile points into this test's new, empty folder.
        Assert.False(File.Exists(gsIniFile))
    End Sub

    <Fact>
    Public Sub DoubleClickFillsTheDefaultsOnlyAfterARightClick()
        Using oForm As frmConfig = OpenConfig()
            ' Neither a double-click alone nor one after a left button press may fill anything in.
            Raise(oForm.Label29, "OnDoubleClick", EventArgs.Empty)
            Raise(oForm.Label29, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
            Raise(oForm.Label29, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("", oForm.txtSmtpServer.Text)

            ' Only a right button press arms the double-click that fills in the defaults.
            Raise(oForm.Label29, "OnMouseDown", New MouseEventArgs(MouseButtons.Right, 1, 0, 0, 0))
            Raise(oForm.Label29, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("smtp.gmail.com", oForm.txtSmtpServer.Text)
            Assert.Equal("587", oForm.txtSmtpPort.Text)
            Assert.True(oForm.chkUseSSL.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TestEmailReachesEveryToAddress()
        Using oServer As New SmtpTestServer()
            SetSettings("127.0.0.1", CStr(oServer.Port), "reporter", "secret", "from@mail.example", "one@mail.example;two@mail.example", False)
            SaveSettings()
            Using oForm As frmConfig = OpenConfig()
                oForm.cmdSendEmail.PerformClick()
                Assert.Equal("Status: Email Sent.", oForm.lblStatus.Text)
            End Using
            Dim sMail As String = oServer.WaitForMessage()
            Assert.Contains("To: one@mail.example, two@mail.example", sMail)
            Assert.Contains("Subject: This is a test", sMail)
            ' 23 is the length of "Subject: This is a test", so "test" must appear after the
            ' subject line, that is, in the headers or body that follow it.
            Assert.Contains("test", sMail.Substring(sMail.IndexOf("Subject: This is a test") + 23))
        End Using
    End Sub

    <Fact>
    Public Sub RefusedTestEmailShowsTheFailureAndLogsWhy()
        ' FreePort returns a port whose listener has already stopped, so the connection is refused
        ' and sending fails.
        SetSettings("127.0.0.1", CStr(FreePort()), "", "", "from@mail.example", "to@mail.example", False)
        SaveSettings()
        Using oForm As frmConfig = OpenConfig()
            oForm.cmdSendEmail.PerformClick()
            Assert.Equal("Status: Email Failed.", oForm.lblStatus.Text)
        End Using
        Assert.Contains("Routine: SendEmail", ErrorLog())
    End Sub

End Class
