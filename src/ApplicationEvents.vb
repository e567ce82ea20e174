Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The scheduled task starts the program with the argument auto: the report is emailed and
        ''' the program ends without opening a window.
        ''' </summary>
        Private Sub MyApplication_Startup(sender As Object, e As ApplicationServices.StartupEventArgs) Handles Me.Startup
            If e.CommandLine.Count > 0 AndAlso e.CommandLine(0).Trim.ToLower = "auto" Then
                SendUserSessionsReport()
                e.Cancel = True
            End If
        End Sub

    End Class

End Namespace
