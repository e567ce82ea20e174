' Stand-in for Windows' WMI (System.Management) where the build isn't on Windows. It holds only what
' the program calls, and answers SELECT * FROM Win32_UserAccount with this machine's local accounts,
' read from the passwd database, each with the computer's name as its domain.
Imports System.IO

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private ReadOnly msScope As String
        Private ReadOnly msQuery As String

        Public Sub New(ByVal scope As String, ByVal queryString As String)
            msScope = scope
            msQuery = queryString
        End Sub

        ''' <summary>
        ''' Answers only SELECT * FROM Win32_UserAccount on root\CIMV2, with Name and Domain alone,
        ''' and throws for any other query, which WMI would run. It returns a List, not a
        ''' ManagementObjectCollection.
        ''' </summary>
        Public Function [Get]() As List(Of ManagementObject)
            Dim sQuery As String = String.Join(" ", msQuery.Split(New Char() {" "c}, StringSplitOptions.RemoveEmptyEntries))
            If Not msScope.Equals("root\CIMV2", StringComparison.OrdinalIgnoreCase) OrElse
               Not sQuery.Equals("SELECT * FROM Win32_UserAccount", StringComparison.OrdinalIgnoreCase) Then
                Throw New ManagementException("Not supported by this stand-in: " & msScope & " " & msQuery)
            End If
            Dim lAccounts As New List(Of ManagementObject)
            For Each sLine As String In File.ReadAllLines("/etc/passwd")
                Dim sFields() As String = sLine.Split(":"c)
                If sFields.Length > 1 AndAlso sFields(0) <> "" AndAlso Not sLine.StartsWith("#") Then
                    Dim oAccount As New ManagementObject()
                    oAccount.Properties("Name") = sFields(0)
                    oAccount.Properties("Domain") = Environment.MachineName
                    lAccounts.Add(oAccount)
                End If
            Next
            Return lAccounts
        End Function
    End Class

    Public Class ManagementObject
        Friend ReadOnly Properties As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If Not Properties.ContainsKey(propertyName) Then Throw New ManagementException("Not found: " & propertyName)
                Return Properties(propertyName)
            End Get
        End Property
    End Class

    Public Class ManagementException
        Inherits Exception

        Public Sub New(ByVal message As String)
            MyBase.New(message)
        End Sub
    End Class

End Namespace
