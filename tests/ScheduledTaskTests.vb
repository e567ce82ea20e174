Public Class ScheduledTaskTests
    Inherits ProgramTest

    Private Shared Function OpenDialog() As frmScheduleShutDown
        Dim oForm As New frmScheduleShutDown()
        oForm.Show()
        Application.DoEvents()
        Return oForm
    End Function

    Private Function TaskFile() As String
        Return Path.Combine(msFolder, "tasks", "zaldatiausersessions.task")
    End Function

    <Fact>
    Public Sub DialogListsTheAccountsAndProposesAnHourAhead()
        Dim lAccounts As List(Of String) = File.ReadAllLines("/etc/passwd").Select(Function(sLine) Environment.MachineName & "\" & sLine.Split(":"c)(0)).OrderBy(Function(s) s).ToList()
        Using oForm As frmScheduleShutDown = OpenDialog()
            Assert.Equal(lAccounts, oForm.cboUserName.Items.Cast(Of String).OrderBy(Function(s) s))
            Assert.Equal(Environment.UserDomainName & "\" & Environment.UserName, oForm.cboUserName.Text)
            ' The window of 59 to 61 minutes allows for the time passing between opening the form
            ' and this check.
            Assert.InRange(oForm.dpDate.Value, Now.AddMinutes(59), Now.AddMinutes(61))
        End Using
    End Sub

    <Fact>
    Public Sub OnlyTheUserOptionEnablesNameAndPassword()
        Using oForm As frmScheduleShutDown = OpenDialog()
            Assert.False(oForm.txtUserPassword.Enabled)
            oForm.rbUseNameAndPassword.Checked = True
            Assert.True(oForm.cboUserName.Enabled AndAlso oForm.txtUserPassword.Enabled)
            oForm.rbUseSystem.Checked = True
            Assert.False(oForm.cboUserName.Enabled OrElse oForm.txtUserPassword.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub CreateKeepsTheDailyTaskAsSystemOrAsTheChosenAccount()
        Using oForm As frmScheduleShutDown = OpenDialog()
            ' A single message box is the success report. A validation stop shows none.
            Assert.Equal(1, ClickClosingMessageBoxes(oForm.cmdCreateScheduledTask))
            Dim sTask As String = File.ReadAllText(TaskFile())
            Assert.Contains("RunAsUser: NT AUTHORITY\SYSTEM", sTask)
            Assert.Contains("Schedule: DAILY", sTask)
            Assert.Contains("StartTime: " & Format(oForm.dpDate.Value, "HH:mm"), sTask)
            Assert.Contains("StartDate: " & FormatDateToWindowsAsString(oForm.dpDate.Value, False), sTask)
            Assert.Matches("TaskToRun: .*UserSessions\.exe auto", sTask)

            oForm.rbUseNameAndPassword.Checked = True
            ' A quote in the password tests how the value is passed on the command line to
            ' schtasks.
            oForm.txtUserPassword.Text = "se""cret"
            Assert.Equal(1, ClickClosingMessageBoxes(oForm.cmdCreateScheduledTask))
            Assert.Contains("RunAsUser: " & oForm.cboUserName.Text, File.ReadAllText(TaskFile()))
        End Using
    End Sub

    <Fact>
    Public Sub CreateMarksAnEmptyPasswordOrAPastTimeAndCreatesNothing()
        Using oForm As frmScheduleShutDown = OpenDialog()
            oForm.rbUseNameAndPassword.Checked = True
            ' Zero boxes means validation stopped before schtasks ran, and the empty password is
            ' marked pink.
            Assert.Equal(0, ClickClosingMessageBoxes(oForm.cmdCreateScheduledTask))
            Assert.Equal(Color.LightPink, oForm.txtUserPassword.BackColor)

            oForm.rbUseSystem.Checked = True
            ' A start time in the past must be refused the same way, marking the date label.
            oForm.dpDate.Value = Now.AddMinutes(-5)
            Assert.Equal(0, ClickClosingMessageBoxes(oForm.cmdCreateScheduledTask))
            Assert.Equal(Color.LightPink, oForm.LabelDate.BackColor)
        End Using
        Assert.False(File.Exists(TaskFile()))
    End Sub

    <Fact>
    Public Sub DeleteSucceedsOnlyForAnExistingTask()
        Using oForm As frmScheduleShutDown = OpenDialog()
            ClickClosingMessageBoxes(oForm.cmdCreateScheduledTask)
        End Using
        Dim sReply As String = ""
        Assert.True(DeleteScheduledShutDownTask(sReply, "UserSessions"))
        Assert.StartsWith("SUCCESS", sReply)
        Assert.False(File.Exists(TaskFile()))
        Assert.False(DeleteScheduledShutDownTask(sReply, "UserSessions"))
    End Sub

End Class
