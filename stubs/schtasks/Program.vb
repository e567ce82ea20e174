' Stand-in for Windows' schtasks.exe, the Task Scheduler's command line: /Create and /Delete with the
' options the program sends. Each task is kept as a text file in the folder that SCHTASKS_DIR names.
Imports System.Globalization

Module Program

    Private ReadOnly mCreateOptions As String() = {"/RU", "/RP", "/SC", "/RL", "/TN", "/ST", "/SD", "/TR"}

    Function Main(ByVal args As String()) As Integer
        Try
            If args.Length = 0 Then Throw New ArgumentException("Invalid syntax.")
            Select Case args(0).ToUpperInvariant()
                Case "/CREATE"
                    Return CreateTask(ReadOptions(args, mCreateOptions))
                Case "/DELETE"
                    Return DeleteTask(ReadOptions(args, {"/TN"}))
                Case Else
                    Throw New ArgumentException($"Invalid argument/option - '{args(0)}'.")
            End Select
        Catch ex As ArgumentException
            Console.Error.WriteLine("ERROR: " & ex.Message)
            Return 1
        End Try
    End Function

    ''' <summary>
    ''' Reads the options after the command: /F alone, the others each with the value after it.
    ''' </summary>
    Private Function ReadOptions(ByVal args As String(), ByVal sWithValue As String()) As Dictionary(Of String, String)
        Dim dOptions As New Dictionary(Of String, String)
        Dim i As Integer = 1
        While i < args.Length
            Dim sOption As String = args(i).ToUpperInvariant()
            If sOption = "/F" Then
                dOptions(sOption) = ""
            ElseIf Not sWithValue.Contains(sOption) Then
                Throw New ArgumentException($"Invalid argument/option - '{args(i)}'.")
            ElseIf i + 1 >= args.Length OrElse mCreateOptions.Contains(args(i + 1).ToUpperInvariant()) OrElse args(i + 1).ToUpperInvariant() = "/F" Then
                Throw New ArgumentException($"Missing value for option '{args(i)}'.")
            Else
                i += 1
                dOptions(sOption) = args(i)
            End If
            i += 1
        End While
        If Not dOptions.ContainsKey("/TN") Then Throw New ArgumentException("The option /TN is required.")
        Return dOptions
    End Function

    ''' <summary>
    ''' The file of a task: names compare without regard to case and with the backslash left out.
    ''' </summary>
    Private Function TaskFile(ByVal sTaskName As String) As String
        Dim sFolder As String = Environment.GetEnvironmentVariable("SCHTASKS_DIR")
        If String.IsNullOrEmpty(sFolder) Then sFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "schtasks")
        Directory.CreateDirectory(sFolder)
        Return Path.Combine(sFolder, sTaskName.Replace("\", "").Replace("/", "").ToLowerInvariant() & ".task")
    End Function

    Private Function CreateTask(ByVal dOptions As Dictionary(Of String, String)) As Integer
        For Each sRequired As String In {"/SC", "/TR"}
            If Not dOptions.ContainsKey(sRequired) Then Throw New ArgumentException($"The option {sRequired} is required.")
        Next
        Dim sAccount As String = If(dOptions.ContainsKey("/RU"), dOptions("/RU"), Environment.UserName)
        Dim sUser As String = sAccount.Substring(sAccount.LastIndexOf("\"c) + 1)
        ' The account is checked only as a name in the passwd database, with its domain part
        ' dropped. The /RP password is accepted, but it is never checked or stored.
        If Not sUser.Equals("SYSTEM", StringComparison.OrdinalIgnoreCase) AndAlso
           Not File.ReadAllLines("/etc/passwd").Any(Function(sLine) sLine.Split(":"c)(0) = sUser) Then
            Throw New ArgumentException("No mapping between account names and security IDs was done.")
        End If
        Dim dTime As Date
        If dOptions.ContainsKey("/ST") AndAlso Not Date.TryParseExact(dOptions("/ST"), "HH:mm", CultureInfo.InvariantCulture, DateTimeStyles.None, dTime) Then
            Throw New ArgumentException("Invalid Start Time value.")
        End If
        Dim oCulture As CultureInfo = CultureInfo.CurrentCulture
        Dim dDate As Date
        If dOptions.ContainsKey("/SD") AndAlso Not Date.TryParseExact(dOptions("/SD"), oCulture.DateTimeFormat.ShortDatePattern, oCulture, DateTimeStyles.None, dDate) Then
            Throw New ArgumentException("Invalid Start Date (Date should be in """ & oCulture.DateTimeFormat.ShortDatePattern & """ format).")
        End If
        Dim sFile As String = TaskFile(dOptions("/TN"))
        If File.Exists(sFile) AndAlso Not dOptions.ContainsKey("/F") Then Throw New ArgumentException("Cannot create a file when that file already exists.")

        ' The task is only written as a text file. Unlike schtasks, nothing is registered with a
        ' scheduler and nothing is ever run.
        File.WriteAllLines(sFile, {
            "TaskName: " & dOptions("/TN"),
            "RunAsUser: " & sAccount,
            "Schedule: " & dOptions("/SC"),
            "StartTime: " & If(dOptions.ContainsKey("/ST"), dOptions("/ST"), ""),
            "StartDate: " & If(dOptions.ContainsKey("/SD"), dOptions("/SD"), ""),
            "RunLevel: " & If(dOptions.ContainsKey("/RL"), dOptions("/RL"), "LIMITED"),
            "TaskToRun: " & dOptions("/TR")})
        Console.WriteLine($"SUCCESS: The scheduled task ""{dOptions("/TN")}"" has successfully been created.")
        Return 0
    End Function

    Private Function DeleteTask(ByVal dOptions As Dictionary(Of String, String)) As Integer
        Dim sFile As String = TaskFile(dOptions("/TN"))
        If Not File.Exists(sFile) Then Throw New ArgumentException("The system cannot find the file specified.")
        File.Delete(sFile)
        Console.WriteLine($"SUCCESS: The scheduled task ""{dOptions("/TN")}"" was successfully deleted.")
        Return 0
    End Function

End Module
