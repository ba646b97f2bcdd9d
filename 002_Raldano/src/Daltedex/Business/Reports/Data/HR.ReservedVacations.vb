' The reserved vacations report's data methods (ReservedVacationsByMonthReport.vb):
' the year's month names, the payroll vacation and entitlement lookups, the payroll list the vacation
' profile applies to, the vacation day-rate rules and the cost row type. They follow the sibling line's
' EOMVacationCostReport helpers.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Business.Reports.ReportViews

    ''' <summary>
    ''' One vacation cost row of an employee: its record type levels, amount and formats.
    ''' </summary>
    Public Class EOMVacationCostView
        Inherits EmployeeView
        Implements ICloneable

        Public Property RecordTypeLevel1Code As String
        Public Property RecordTypeLevel1Name As String
        Public Property RecordTypeLevel2Code As String
        Public Property RecordTypeLevel2Name As String
        Public Property RecordTypeLevel3Code As String
        Public Property RecordTypeLevel3Name As String
        Public Property Amount As Decimal
        Public Property AmountFormat As String
        Public Property BasicSalary As Decimal
        Public Property CurrencyFormat As String

        Public Overloads Function Clone() As EOMVacationCostView
            Return DirectCast(ObjectClone(), EOMVacationCostView)
        End Function

        Public Function ObjectClone() As Object Implements ICloneable.Clone
            Return Me.MemberwiseClone
        End Function

    End Class

End Namespace

Namespace Daltedex.Business.Reports
Partial Public Class ReservedVacationsByMonthReport

    ''' <summary>
    ''' The twelve pay months ("01/yyyy" to "12/yyyy") of the given year, each with its month name.
    ''' </summary>
    Public Function PayrollMonthNames(Year As String) As List(Of PayrollMonthNameView)
        Dim Names = (New ResourceManager()).GetKeyValuePairsList(Of String)(ResourceType.Month)
        Return Enumerable.Range(1, 12).Select(Function(M) M.ToString("00")).
            Select(Function(Number) New PayrollMonthNameView With {
                       .MonthNumber = Number,
                       .MonthName = Names.Where(Function(N) N.Key.Replace("I", "") = Number).Select(Function(N) N.Value).FirstOrDefault(),
                       .Year = Year,
                       .PayMonth = Number & "/" & Year}).ToList()
    End Function

    ''' <summary>
    ''' The payroll vacation figures of the year's pay months (MonthNamesDS), keyed
    ''' "employee_paymonth_vacationtype"; only the selected vacation types when the selection is considered.
    ''' Missing figures read as zero.
    ''' </summary>
    Private Function GetMonthlyPayrollVacationDS() As Dictionary(Of String, MonthlyPayrollVacationView)
        Dim Months = MonthNamesDS.Select(Function(M) M.PayMonth).ToList()
        Dim Types = If(ConsiderVacationTypesArray, VacationTypesArray, New List(Of String))
        Return FunctionsModule.GetMonthlyPayrollVacations(DataContext, ClusterCode, PropertyCode).
            Where(Function(V) Months.Contains(V.PayMonth) And (Not ConsiderVacationTypesArray OrElse Types.Contains(V.VacationTypeCode))).ToList().
            Select(Function(V) New MonthlyPayrollVacationView With {
                       .Key = String.Format("{0}_{1}_{2}", V.EmployeeNumber, V.PayMonth, V.VacationTypeCode),
                       .StartBalance = If(V.OpenBalance, 0D),
                       .Added = If(V.Added, 0D),
                       .Taken = If(V.Taken, 0D),
                       .EndBalance = If(V.CloseBalance, 0D)}).
            ToDictionary(Function(V) V.Key)
    End Function

    ''' <summary>
    ''' The employees' vacation entitlements, keyed "employee_vacationtype"; only the selected vacation
    ''' types when the selection is considered.
    ''' </summary>
    Private Function GetEmployeeVacationEntitlementsDS() As Dictionary(Of String, EmployeeVacationEntitlementView)
        Dim Types = If(ConsiderVacationTypesArray, VacationTypesArray, New List(Of String))
        Return DataContext.Set(Of Entities.EmployeeVacationEntitlement)().
            Where(Function(V) V.ClusterCode = ClusterCode And V.PropertyCode = PropertyCode And (Not ConsiderVacationTypesArray OrElse Types.Contains(V.VacationTypeCode))).ToList().
            Select(Function(V) New EmployeeVacationEntitlementView With {.Key = String.Format("{0}_{1}", V.EmployeeNumber, V.VacationTypeCode), .EntitlementDays = V.EntitlementDays}).
            ToDictionary(Function(V) V.Key)
    End Function

    ''' <summary>
    ''' The payrolls of the considered pay months of the employees the filter keeps (the vacation
    ''' profile applies to each).
    ''' </summary>
    Private ReadOnly Property MonthlyPayRollInThreeLevelAdminUnitsDependOnProfile As List(Of MonthlyPayrollEmployeeView)
        Get
            Return MonthlyPayRollInThreeLevelAdminUnits
        End Get
    End Property

    ''' <summary>
    ''' A vacation day's rate of the salary, by the type's cost mode ("1" job gross: the month's
    ''' payroll days, or 30 less the off days under month days mode "4"; "2" salary: 30.42 days;
    ''' "3" daily wage: the entitlement days; "4" custom: 30 days), rounded to the currency's
    ''' decimals. A mode that gives no days gives no rate.
    ''' </summary>
    Private Function GetEmployeeVacationDayRate(CostModeCode As String, MonthDaysModeCode As String, OffDayPerMonth As Integer, MonthPayrollDays As Integer, EntitlementDays As Decimal, DecimalPoints As Integer, BasicSalary As Decimal) As Decimal
        Dim MonthDays As Decimal
        Select Case CostModeCode
            Case "1" : MonthDays = If(MonthDaysModeCode = "4", 30 - OffDayPerMonth, MonthPayrollDays)
            Case "2" : MonthDays = 30.42D
            Case "3" : MonthDays = EntitlementDays
            Case "4" : MonthDays = 30
        End Select
        If MonthDays = 0 Then Return 0
        Return Math.Round(BasicSalary / MonthDays, DecimalPoints, MidpointRounding.AwayFromZero)
    End Function

End Class
End Namespace
