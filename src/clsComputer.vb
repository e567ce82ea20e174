' Holds a settable list of ntQuery.lADComputer entries found.
Imports System.DirectoryServices

Friend Class clsComputer
    Private msModuleName As String = Me.GetType.Name

    Public Property lComputersFound() As List(Of ntQuery.lADComputer)

End Class
