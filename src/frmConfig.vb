''' <summary>
''' Edits the email notification settings kept in the Email module's shared fields. On load,
''' LoadSettings must return True before VariablesToControls copies those fields into the boxes.
''' Save runs the reverse copy, ControlsToVariables, and then SaveSettings, and closes only when
''' both report True. A right mouse press on Label29 arms a flag, after which a double-click fills
''' the boxes with fixed defaults. The test button calls Email.SendMyEmail without first copying the
''' boxes into the shared fields.
''' </summary>
Public Class frmConfig

    Private msModuleName As String = "frmConfig"

    ''' <summary>
    ''' Set only by a right mouse press on Label29 and never cleared here, so once it is armed,
    ''' every later double-click applies the defaults for the life of this form instance.
    ''' </summary>
    Private mbEnableEmailDefaults As Boolean = False

    Private Sub frmConfig_Load(sender As Object, e As EventArgs) Handles Me.Load

        Try

            ' If LoadSettings returns anything but True, the boxes keep their designer values.
            If LoadSettings() = True Then
                VariablesToControls()
            End If

        Catch ex As Exception

            WriteToErrorLog(msModuleName, System.Reflection.MethodInfo.GetCurrentMethod.Name, ex.Message, Erl)

        End Try

    End Sub

    Private Sub Label29_DoubleClick(sender As Object, e As EventArgs) Handles Label29.DoubleClick

        ' A double-click does nothing until a right press has set the flag.
        If mbEnableEmailDefaults = True Then

            txtSmtpPassword.Text = "<SMTP_PASSWORD>"
            txtSmtpPort.Text = "587"
            txtSmtpServer.Text = "smtp.gmail.com"
            txtSmtpUser.Text = "backupreport@mail.example"
            txtFromAddress.Text = "backupreport@mail.example"
            txtToAddresses.Text = "notifications@company.example"

            chkUseSSL.Checked = True

        End If

    End Sub

    Private Function VariablesToControls() As Boolean

        Dim bRet As Boolean = False

        Try

            txtSmtpPassword.Text = Email.gsSmtpPassword
            txtSmtpPort.Text = Email.gsSmtpPort
            txtSmtpServer.Text = Email.gsSmtpServer
            txtSmtpUser.Text = Email.gsSmtpUserName
            txtFromAddress.Text = Email.gsSourceEmail
            txtToAddresses.Text = Email.gsTargetEmail

            chkUseSSL.Checked = Email.gbUseSSL

            bRet = True

        Catch ex As Exception

            WriteToErrorLog(msModuleName, "LoadSettings", ex.Message, Erl)

        End Try

        Return bRet

    End Function

    Private Function ControlsToVariables() As Boolean

        Dim bRet As Boolean = False

        Try

            ' Values are copied unvalidated, so an empty or non-numeric port reaches the shared
            ' field exactly as typed.
            Email.gsSmtpPassword = txtSmtpPassword.Text
            Email.gsSmtpPort = txtSmtpPort.Text
            Email.gsSmtpServer = txtSmtpServer.Text
            Email.gsSmtpUserName = txtSmtpUser.Text
            Email.gsSourceEmail = txtFromAddress.Text
            Email.gsTargetEmail = txtToAddresses.Text

            Email.gbUseSSL = chkUseSSL.Checked

            ' Reached only if every assignment ran without throwing; cmdSave_Click relies on this
            ' result to skip SaveSettings.
            bRet = True

        Catch ex As Exception

            WriteToErrorLog(msModuleName, "ControlsToVariables", ex.Message, Erl)

        End Try

        Return bRet

    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

    Private Sub Label29_Click(sender As Object, e As EventArgs) Handles Label29.Click

    End Sub

    Private Sub Label29_MouseDown(sender As Object, e As MouseEventArgs) Handles Label29.MouseDown

        If e.Button = MouseButtons.Right Then
            mbEnableEmailDefaults = True
        End If

    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        ' A failed copy or save leaves the form open with the user's edits still in place.
        If ControlsToVariables() = True Then
            If SaveSettings() = True Then
                Me.Close()
            End If
        End If

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        frmScheduleShutDown.ShowDialog(Me)

    End Sub

    Private Sub cmdSendEmail_Click(sender As Object, e As EventArgs) Handles cmdSendEmail.Click

        Me.lblStatus.Text = "Status: Sending email..."

        ' Repaints the label before the send blocks the UI thread.
        Me.Refresh()

        ' The status shows whether the mail went; the error log tells why it did not.
        If Email.SendMyEmail("This is a test", "test") = True Then

            Me.lblStatus.Text = "Status: Email Sent."

            Me.Refresh()

        Else

            Me.lblStatus.Text = "Status: Email Failed."

        End If

    End Sub

End Class
