' Holds one vacation type's balance figures for one employee and pay month, with the code and both
' type names plus opening, closing, taken and added amounts, as plain properties with no logic.
Namespace Daltedex.Business.Reports.CustomReport.DataSource.Payslip
    Public Class VacationView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property PayMonth As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        Public Property CloseBalance As Decimal
        Public Property OpenBalance As Decimal
        Public Property Taken As Decimal
        Public Property Added As Decimal
    End Class
End Namespace
