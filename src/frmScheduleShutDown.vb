''' <summary>
''' Lets the user schedule a daily Windows task that runs this program's own executable with the
''' argument "auto", either as the SYSTEM account or as a chosen account with its password. On load,
''' the account list is filled and the start time defaults to one hour ahead. The create button
''' builds a schtasks command line, checks the inputs with ValidateControls, and runs schtasks.exe
''' only if that check passes. The delete button hands removal to DeleteScheduledShutDownTask and
''' shows its reply.
''' </summary>
Public Class frmScheduleShutDown
    Private msModuleName As String = "frmScheduleShutDown"

    Private Sub frmScheduleShutDown_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try
            PopulateUsersComboBox()
            ' Starting one hour ahead means the date check in ValidateControls passes without the
            ' user touching the picker.
            dpDate.Value = DateAdd(DateInterval.Hour, 1, Now)
        Catch ex As Exception

            WriteToErrorLog(msModuleName, "frmScheduleShutDown_Load", ex.Message, Erl())

        End Try

    End Sub

    Private Sub PopulateUsersComboBox()
        Try
            Dim search = New System.Management.ManagementObjectSearcher("root\CIMV2", "SELECT * FROM Win32_UserAccount")
            For Each user As System.Management.ManagementObject In search.Get
                ' Each entry is the account's own DOMAIN\name, the form of My.User.Name, so the match
                ' below can preselect the current user.
                Me.cboUserName.Items.Add(user.Item("Domain").ToString + "\" + user.Item("Name").ToString)
            Next

            ' If no entry equals the current user's name, nothing is selected and the box keeps
            ' whatever text it has.
            For i As Integer = 0 To Me.cboUserName.Items.Count - 1
                If Me.cboUserName.Items.Item(i).ToString = My.User.Name Then
                    Me.cboUserName.SelectedIndex = i
                    Exit For
                End If
            Next

        Catch ex As Exception

            WriteToErrorLog(msModuleName, "PopulateUsersComboBox", ex.Message, Erl())

        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub rbUseNameAndPassword_CheckedChanged(sender As Object, e As EventArgs) Handles rbUseNameAndPassword.CheckedChanged

        ' The name and password controls are enabled only while the name-and-password option is
        ' checked.
        Me.LabelUserName.Enabled = Me.rbUseNameAndPassword.Checked
        Me.LabelPassword.Enabled = Me.rbUseNameAndPassword.Checked
        Me.cboUserName.Enabled = Me.rbUseNameAndPassword.Checked
        Me.txtUserPassword.Enabled = Me.rbUseNameAndPassword.Checked
    End Sub

    Private Function ValidateControls() As Boolean
        Dim bResult As Boolean = False
        Try
            Dim iErrorCount As Integer = 0

            ' The password is required only for the name-and-password option; a blank or
            ' whitespace-only value fails and is tinted pink.
            If Me.rbUseNameAndPassword.Checked Then
                If Me.txtUserPassword.Text.Trim = "" Then
                    iErrorCount += 1
                    Me.txtUserPassword.BackColor = Color.LightPink
                Else
                    Me.txtUserPassword.BackColor = SystemColors.Window
                End If
            End If

            ' The full date and time is compared with Now, so a time earlier today also fails.
            If Me.dpDate.Value < Now Then
                iErrorCount += 1
                Me.LabelDate.BackColor = Color.LightPink
            Else
                Me.LabelDate.BackColor = SystemColors.Control
            End If


            ' The result is True only when no check failed; an exception leaves it False.
            bResult = (iErrorCount = 0)
        Catch ex As Exception

            WriteToErrorLog(msModuleName, "ValidateControls", ex.Message, Erl())

        End Try

        Return bResult

    End Function


    Private Sub cmdCreateScheduledTask_Click(sender As Object, e As EventArgs) Handles cmdCreateScheduledTask.Click

        Try

            Dim sUserName As String = " /RU ♥NT AUTHORITY\SYSTEM♥ "

            Dim sAppName As String = $"{My.Application.Info.DirectoryPath}\{My.Application.Info.AssemblyName}.exe"
            Dim sParameters As String = ""

            Dim sRunThisCode As String = $"SCHTASKS  /Create /S /SC DAILY /TN Zaldatia\UserSessions /ST {Format(dpDate.Value, "HH:mm")} /SD {Format(dpDate.Value.Date, "yyyy/MM/dd")}"

            Shell(sRunThisCode, , False)

            sParameters = sAppName & " auto "
            If Me.rbUseSystem.Checked Then
                'Running as system for now
            Else
                ' Embedded quotes are escaped with a backslash so the password stays one quoted
                ' argument; for example, ab"c becomes "ab\"c".
                sUserName = "/RU " & Chr(34) & Me.cboUserName.Text & Chr(34) & " /RP " & Chr(34) & Me.txtUserPassword.Text.Replace("""", "\""") & Chr(34)
            End If

            If ValidateControls() Then
                ' /F replaces any task with the same name, /RL HIGHEST runs it with the highest
                ' privileges, and /tr runs this executable with "auto".
                sRunThisCode = $" /Create {sUserName} /SC DAILY /RL HIGHEST /F /TN Zaldatia\UserSessions /ST {Format(dpDate.Value, "HH:mm")} /SD {FormatDateToWindowsAsString(dpDate.Value.Date, False)} /tr ♥{sParameters}♥"
                sRunThisCode = sRunThisCode.Replace("♥", Chr(34))

                Dim sResponse = ""
                ' A message appears only when the helper returns True; empty output in that case
                ' is reported as a failed creation.
                If RunMyProcessAndReturnText(Environment.GetFolderPath(Environment.SpecialFolder.System) & "\schtasks.exe", sRunThisCode, sResponse, 5, False) Then
                    If sResponse = "" Then
                        MsgBox("Task Creation Failed")
                    Else
                        MsgBox(sResponse)
                    End If
                End If
            End If

        Catch ex As Exception
            WriteToErrorLog(msModuleName, "cmdCreateScheduledTask_Click", ex.Message, Erl())
        End Try

    End Sub

    Private Sub cmdDeleteTask_Click(sender As Object, e As EventArgs) Handles cmdDeleteTask.Click
        Dim sResponse As String = ""
        ' On success the helper's response text is shown, otherwise a fixed failure message.
        If DeleteScheduledShutDownTask(sResponse, "UserSessions") Then
            MsgBox(sResponse)
        Else
            MsgBox("Failed to Delete the Task")
        End If
    End Sub
End Class
