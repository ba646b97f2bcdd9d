' Data methods of the Daltedex R5 report (the yearly income tax exemptions statement):
' the year's pay months and dates, the divisor of recurring allowances, the
' exemption type names and the report's rows (its in-kind allowance and non-allowance exemption rows).
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class R5Report

    ''' <summary>The employee type an R5 exemption row is filed under (the in-kind allowance rows are the contract's).</summary>
    Public Enum EmployeeType
        Contract = 1
    End Enum

    ''' <summary>The property's payroll months, read once.</summary>
    Public ReadOnly Property PayRollMonthsQry As List(Of PayrollMonth)
        Get
            If _PayRollMonthsQry Is Nothing Then
                _PayRollMonthsQry = DataContext.Set(Of PayrollMonth)().Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode).ToList()
            End If
            Return _PayRollMonthsQry
        End Get
    End Property

    ''' <summary>
    ''' The number of months a recurring allowance's exemption is spread over: the pay months of the
    ''' report's year (first to last month of the period); read once.
    ''' </summary>
    Public ReadOnly Property GetDivisor As Integer?
        Get
            If Not _Divisor.HasValue Then
                Dim Months = PayRollMonthsQry.Where(Function(P) P.FirstDate >= BeginMonthFirstDate AndAlso P.FirstDate <= EndMonthFirstDate).Count()
                _Divisor = If(Months = 0, 1, Months)
            End If
            Return _Divisor
        End Get
    End Property

    ''' <summary>
    ''' The report's period from its year: the year's pay months (the months the tax and payroll rows are
    ''' read for), the first dates of its first and last month, the year's dates and the period's dates
    ''' (dd/MM/yyyy).
    ''' </summary>
    Private Sub GetDates()
        Dim ReportYear = "/" & Year
        Dim Months = PayRollMonthsQry.Where(Function(P) P.PayMonth.EndsWith(ReportYear)).OrderBy(Function(P) P.FirstDate).ToList()
        ConsideredPayrollMonths.Clear()
        ConsideredPayrollMonths.AddRange(Months.Select(Function(P) P.PayMonth))
        YearFirstDate = "01/01/" & Year
        YearLastDate = "31/12/" & Year
        If Months.Count = 0 Then Exit Sub
        BeginMonthFirstDate = Months.First().FirstDate
        EndMonthFirstDate = Months.Last().FirstDate
        PeriodFirstDate = BeginMonthFirstDate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
        PeriodLastDate = Months.Last().LastDate.ToString("dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture)
    End Sub

    Private _ExemptionTypes As List(Of IncomeTaxExemptionType)
    ''' <summary>The name of the cluster's income tax exemption type (alternate name where shown); Nothing for no type.</summary>
    Private Function GetNonAllowanceDescription(ExemptionTypeID As Integer?) As String
        If _ExemptionTypes Is Nothing Then _ExemptionTypes = DataContext.Set(Of IncomeTaxExemptionType)().Where(Function(T) T.ClusterCode = ClusterCode).ToList()
        Dim ExemptionType = _ExemptionTypes.FirstOrDefault(Function(T) ExemptionTypeID.HasValue AndAlso T.ExemptionTypeID = ExemptionTypeID.Value)
        If ExemptionType Is Nothing Then Return Nothing
        Return If(DisplayAlternateNames, ExemptionType.ExemptionTypeNameAlternate, ExemptionType.ExemptionTypeName)
    End Function

    ''' <summary>
    ''' The R5 rows: each employee's in-kind allowance exemption and non-allowance exemption of each pay
    ''' month of the year, in employee and pay month order.
    ''' </summary>
    Private Function GetR5DataSource() As List(Of ExemptionView)
        Return GetTRNAndAllowanceExemptions().Concat(GetNonAllowanceAndFamilyExemption()).
               OrderBy(Function(R) R.EmployeeNumber).ThenBy(Function(R) R.PayMonth).ToList()
    End Function

End Class

Partial Public Class ExemptionView
    ' The R5 report's rows: the exemption's description, the employee type, grade and salary type it is
    ' filed under, whether it is paid in kind, and its amount.
    Public Property Description As String
    Public Property EmployeeType As R5Report.EmployeeType?
    Public Property GradeStep As String
    Public Property GradeLevel As String
    Public Property SalaryType As String
    Public Property Inkind As Boolean
    Public Property TotalAmount As Decimal
End Class

End Namespace
