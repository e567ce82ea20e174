' Records errors as timestamped blocks naming the module, routine, line number and message. Each
' block is echoed to debug output and appended to a text file beside the executable. Failures
' inside the logger are swallowed and show only as a False result, so callers can log from any
' Catch block.
Imports System.IO

Friend Module modError
    ''' <summary>
    ''' The file is named after the assembly, so an app called Foo logs to Foo_ErrorLog.txt in its
    ''' own folder.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & "_ErrorLog.txt"

    Public Function WriteToErrorLog(ByVal sModuleName As String, ByVal sRoutine As String, ByVal sText As String, Optional ByVal ERL As Long = 0) As Boolean
        Dim bRetval As Boolean = False
        Try
            Dim sMsg As String = ""
            sMsg = sMsg & "Date/Time: " & Format$(Now(), "yyyy-MM-dd HH:mm:ss") & vbCrLf
            sMsg = sMsg & "Module Name: " & sModuleName & vbCrLf
            sMsg = sMsg & "Routine: " & sRoutine & vbCrLf
            sMsg = sMsg & "Line Number: " & ERL & vbCrLf
            sMsg = sMsg & "Message: " & sText & vbCrLf
            sMsg = sMsg & "----------------------------------------------" & vbCrLf & vbCrLf
            Debug.Print(sMsg)

            Dim objStreamWriter As StreamWriter
            Dim oFileInfo As New IO.FileInfo(gsErrorLogFile)
            If oFileInfo.Exists Then
                objStreamWriter = File.AppendText(gsErrorLogFile)
            Else
                objStreamWriter = File.CreateText(gsErrorLogFile)
            End If

            ' The Finally closes the file even when writing fails, and the outer Catch then
            ' returns False.
            Try
                objStreamWriter.Write(sMsg & vbCrLf)
                objStreamWriter.Flush()
            Finally
                objStreamWriter.Close()
            End Try
            objStreamWriter = Nothing

            bRetval = True
        Catch ex As Exception
            bRetval = False
        End Try

        Return bRetval
    End Function

End Module
