Friend Class ntQuery

    ''' <summary>
    ''' A computer found by a query; clsComputer.lComputersFound holds a list of them.
    ''' </summary>
    Public Class lADComputer
    End Class

End Class
