Imports System.IO

''' <summary>
''' A settings file of [sections] and key=value lines beside the program, named like the error log.
''' </summary>
Friend Module modIni
    Public gsIniFile As String = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ini"

    ''' <summary>
    ''' Gives the value of the key in the section, or the default for a missing file, section or key.
    ''' </summary>
    Public Function ReadIni(ByVal sSection As String, ByVal sKey As String, ByVal sDefault As String) As String
        If Not File.Exists(gsIniFile) Then Return sDefault
        Dim lLines As New List(Of String)(File.ReadAllLines(gsIniFile))
        Dim iLine As Integer = FindIniKey(lLines, sSection, sKey, Nothing)
        If iLine < 0 Then Return sDefault
        Return lLines(iLine).Substring(lLines(iLine).IndexOf("="c) + 1).Trim
    End Function

    ''' <summary>
    ''' Replaces the key in its section, or adds it, with the section when that is missing too.
    ''' Failures are raised to the caller.
    ''' </summary>
    Public Sub writeIni(ByVal sSection As String, ByVal sKey As String, ByVal sValue As String)
        Dim lLines As New List(Of String)
        If File.Exists(gsIniFile) Then lLines.AddRange(File.ReadAllLines(gsIniFile))
        Dim iInsertAt As Integer
        Dim iLine As Integer = FindIniKey(lLines, sSection, sKey, iInsertAt)
        If iLine >= 0 Then
            lLines(iLine) = sKey & "=" & sValue
        ElseIf iInsertAt >= 0 Then
            lLines.Insert(iInsertAt, sKey & "=" & sValue)
        Else
            lLines.Add("[" & sSection & "]")
            lLines.Add(sKey & "=" & sValue)
        End If
        File.WriteAllLines(gsIniFile, lLines)
    End Sub

    ''' <summary>
    ''' Returns the line of the key in the section, or -1. iInsertAt is set to the line after the
    ''' section's last entry, or -1 when the section is missing. Names compare without regard to case.
    ''' </summary>
    Private Function FindIniKey(ByVal lLines As List(Of String), ByVal sSection As String, ByVal sKey As String, ByRef iInsertAt As Integer) As Integer
        Dim bInSection As Boolean = False
        iInsertAt = -1
        For i As Integer = 0 To lLines.Count - 1
            Dim sLine As String = lLines(i).Trim
            If sLine.StartsWith("[") AndAlso sLine.EndsWith("]") Then
                bInSection = String.Equals(sLine.Substring(1, sLine.Length - 2).Trim, sSection, StringComparison.OrdinalIgnoreCase)
                If bInSection Then iInsertAt = i + 1
            ElseIf bInSection AndAlso sLine <> "" Then
                iInsertAt = i + 1
                Dim iEqual As Integer = sLine.IndexOf("="c)
                If iEqual > 0 AndAlso String.Equals(sLine.Substring(0, iEqual).Trim, sKey, StringComparison.OrdinalIgnoreCase) Then Return i
            End If
        Next
        Return -1
    End Function

End Module
