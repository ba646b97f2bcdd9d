Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The payroll month of the property that ends just before the report's pay month starts; Nothing
    ''' when the report's pay month is the first.
    ''' </summary>
    Protected Function GetPreviousPayrollMonth() As Entities.PayrollMonth
        Dim Current = DataContext.Set(Of Entities.PayrollMonth)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.PayMonth = PayMonth)
        If Current Is Nothing Then Return Nothing
        Dim Start = Current.FirstDate
        Return DataContext.Set(Of Entities.PayrollMonth)().
            Where(Function(P) P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode And P.FirstDate < Start).
            OrderByDescending(Function(P) P.FirstDate).FirstOrDefault()
    End Function

    ''' <summary>The pay month ("MM/yyyy") before the report's pay month; Nothing when there is none.</summary>
    Public Function GetPreviousPayMonth() As String
        Dim Previous = GetPreviousPayrollMonth()
        Return If(Previous Is Nothing, Nothing, Previous.PayMonth)
    End Function

    ''' <summary>The pay month ("MM/yyyy") before the report's pay month; Nothing when there is none.</summary>
    Public Function GetPrevPayMonth() As String
        Return GetPreviousPayMonth()
    End Function

    Private _AdminUnitsLevelName As Dictionary(Of Integer, AdminUnitsLevelNameView)
    ''' <summary>The names of the property's admin unit levels by level number (alternate names where shown).</summary>
    Public ReadOnly Property AdminUnitsLevelName As Dictionary(Of Integer, AdminUnitsLevelNameView)
        Get
            If _AdminUnitsLevelName Is Nothing Then
                _AdminUnitsLevelName = DataContext.Set(Of Entities.AdminUnitLevel)().
                    Where(Function(L) L.ClusterCode = ClusterCode And L.PropertyCode = PropertyCode).ToList().
                    ToDictionary(Function(L) L.LevelNumber, Function(L) New AdminUnitsLevelNameView With {
                        .ClusterCode = L.ClusterCode, .PropertyCode = L.PropertyCode, .LevelNumber = L.LevelNumber,
                        .LevelName = If(DisplayAlternateNames AndAlso Not String.IsNullOrEmpty(L.LevelNameAlternate), L.LevelNameAlternate, L.LevelName)})
            End If
            Return _AdminUnitsLevelName
        End Get
    End Property

    Private _UserEmployeeTypes As Dictionary(Of String, Boolean)
    ''' <summary>
    ''' Whether the report's user may see the salaries of each employee type of the property; a type the
    ''' user has no right on reads False.
    ''' </summary>
    Public ReadOnly Property UserEmployeeTypes(EmployeeTypeCode As String) As Boolean
        Get
            If _UserEmployeeTypes Is Nothing Then
                _UserEmployeeTypes = DataContext.Set(Of Entities.UserEmployeeType)().
                    Where(Function(U) U.ClusterCode = ClusterCode And U.PropertyCode = PropertyCode And U.UserID = UserID).ToList().
                    GroupBy(Function(U) U.EmployeeTypeCode).
                    ToDictionary(Function(G) G.Key, Function(G) G.Any(Function(U) If(U.CanViewSalaries, False)))
            End If
            Return EmployeeTypeCode IsNot Nothing AndAlso _UserEmployeeTypes.ContainsKey(EmployeeTypeCode) AndAlso _UserEmployeeTypes(EmployeeTypeCode)
        End Get
    End Property

End Class

Partial Public Class EOMVacationCostReport
    ''' <summary>The payroll month before the report's pay month (Nothing for the first); read once.</summary>
    Public ReadOnly Property PrevPayrollMonth As PayrollMonth
        Get
            If _PrevPayrollMonth Is Nothing Then _PrevPayrollMonth = GetPreviousPayrollMonth()
            Return _PrevPayrollMonth
        End Get
    End Property
End Class

Partial Public Class R10Report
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
    ''' report's tax year (first to last month of the period); read once.
    ''' </summary>
    Public ReadOnly Property GetDivisor As Integer?
        Get
            If Not _Divisor.HasValue Then
                Dim Months = PayRollMonthsQry.Where(Function(P) P.FirstDate >= FromFirst AndAlso P.FirstDate <= ToFirst).Count()
                _Divisor = If(Months = 0, 1, Months)
            End If
            Return _Divisor
        End Get
    End Property
End Class

Partial Public Class KeyHumanResourcesStatisticsReport
    ''' <summary>The report's year, from its pay month ("MM/yyyy").</summary>
    Public ReadOnly Property ReportYear As String
        Get
            Return PayMonth.Substring(3, 4)
        End Get
    End Property

    ''' <summary>The property's grades (alternate names where shown), in grade code order; read once.</summary>
    Public ReadOnly Property Grades As List(Of GradesView)
        Get
            If _Grades Is Nothing Then
                _Grades = DataContext.Set(Of Grade)().Where(Function(G) G.ClusterCode = ClusterCode And G.PropertyCode = PropertyCode).
                    OrderBy(Function(G) G.GradeCode).ToList().
                    Select(Function(G) New GradesView With {.ClusterCode = G.ClusterCode, .PropertyCode = G.PropertyCode, .GradeCode = G.GradeCode,
                                                            .GradeName = If(DisplayAlternateNames AndAlso Not String.IsNullOrEmpty(G.GradeNameAlternate), G.GradeNameAlternate, G.GradeName)}).ToList()
            End If
            Return _Grades
        End Get
    End Property

    ''' <summary>Whether the HR setup counts service years from the corporate start date; read once.</summary>
    Public ReadOnly Property ServiceYearsByCorporateStartDateFlage As Boolean
        Get
            If Not _ServiceYearsByCorporateStartDateFlage.HasValue Then
                _ServiceYearsByCorporateStartDateFlage = DataContext.Set(Of HRSetup)().
                    Where(Function(S) S.ClusterCode = ClusterCode And S.PropertyCode = PropertyCode).
                    Select(Function(S) S.ServiceYearsByCorporateStartDate).FirstOrDefault()
            End If
            Return _ServiceYearsByCorporateStartDateFlage.Value
        End Get
    End Property
End Class

End Namespace

Namespace Bayan.Business.Reports
Partial Public Class KeyHumanResourcesStatisticsReport
    ''' <summary>The twelve months of a year, by month number "01" to "12".</summary>
    Private ReadOnly Property MonthNames As List(Of PayrollMonthNameView)
        Get
            Return Enumerable.Range(1, 12).Select(Function(M) New PayrollMonthNameView With {.MonthNumber = M.ToString("00")}).ToList()
        End Get
    End Property
End Class
End Namespace
