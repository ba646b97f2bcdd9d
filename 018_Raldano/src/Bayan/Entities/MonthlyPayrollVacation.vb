Namespace Bayan.Entities
Public Class MonthlyPayrollVacation

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    ''' <summary>
    ''' PayMonth is held as a string; this class does not check its format.
    ''' </summary>
    Public Property PayMonth As String
    Public Property EmployeeNumber As String
    Public Property VacationTypeCode As String
    Public Property OpenBalance As Decimal? = 0
    Public Property Added As Decimal? = 0
    Public Property Taken As Decimal? = 0
    Public Property Paid As Decimal? = 0
    Public Property Adjustment As Decimal? = 0
    ''' <summary>
    ''' Unlike the other amounts, CloseBalance has no initializer, so it stays Nothing until
    ''' assigned.
    ''' </summary>
    Public Property CloseBalance As Decimal?

    Public Overridable Property MonthlyPayroll As MonthlyPayroll

    Public Overridable Property VacationType As VacationType
    ''' <summary>
    ''' The employee number under the name payroll code reads.
    ''' </summary>
    Public ReadOnly Property EmployeeCode As String
        Get
            Return EmployeeNumber
        End Get
    End Property
End Class
End Namespace
