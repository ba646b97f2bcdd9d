' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/EmployeeBaseView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' Minimal employee row, holding only cluster, property and employee number.
    ''' </summary>
    Public Class EmployeeBaseView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
    End Class
End Namespace
