' Lists the payroll months of the current cluster and property that fall in the considered pay
' months, earliest first. Each becomes a PayrollMonth view row with a localized month name. The
' month list comes from CreatePayMonthList, whose span follows YTDBehavior, which is set once from
' the constructor.
Namespace Bayan.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' PayrollMonth DataSource.
    ''' </summary>
    ''' <remarks>
    '''   - Created : October 20, 2014
    ''' </remarks>
    Public Class PayrollMonth : Inherits Base.MonthlyPayroll

        Private _YTD As Boolean

        Public Sub New(ByRef DataContextParameter As EntityFramework.BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByVal DesginViewParameter As Boolean, ByVal YTDParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesginViewParameter)
            _YTD = YTDParameter
        End Sub

        Public Overrides ReadOnly Property YTDBehavior As Boolean
            Get
                Return _YTD
            End Get
        End Property


        ''' <summary>
        ''' One row per considered pay month (the selected month, or the year to date with YTDBehavior), with
        ''' its dates, payroll figures and month name.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            ' Must run before the query, which filters on ConsideredPayrollMonths.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' Month names are loaded once into a list and searched for each row below.
            Dim MonthNames = (New Raldano.Bayan.Resources.ResourceManager()).GetKeyValuePairsList(Of String)(Raldano.Bayan.Resources.ResourceType.Month).ToList()
            ' Null SCAmount and SCRate become 0. MonthName is found by removing every "I" from
            ' each resource key and comparing the result to the first two characters of PayMonth.
            ' So a key "I03" or "03" matches a PayMonth starting "03", and with no match the name
            ' is Nothing. A PayMonth shorter than two characters makes Substring throw. Rows are
            ' filtered first, then sorted by FirstDate.
            Return (From Month In PR.GetPayrollMonths(ClusterCode, PropertyCode, True).ToList()
                    Where ConsideredPayrollMonths.Contains(Month.PayMonth)
                    Order By Month.FirstDate
                    Select New Reports.Views.BuiltIn.General.PayrollMonth With {
                        .ClusterCode = Month.ClusterCode,
                        .PropertyCode = Month.PropertyCode,
                        .PayMonth = Month.PayMonth,
                        .FirstDate = Month.FirstDate,
                        .LastDate = Month.LastDate,
                        .StartDate = Month.StartDate,
                        .EndDate = Month.EndDate,
                        .Posted = Month.Posted,
                        .PostedOn = Month.PostedOn,
                        .PostedBy = Month.PostedBy,
                        .LastTrialDate = Month.LastTrialDate,
                        .LastTrialBy = Month.LastTrialBy,
                        .LastJVDate = Month.LastJVDate,
                        .LastJVBy = Month.LastJVBy,
                        .MonthCalendarDays = Month.MonthCalendarDays,
                        .MonthVacationDays = Month.MonthVacationDays,
                        .MonthPayrollDays = Month.MonthPayrollDays,
                        .SCAmount = If(Month.SCAmount, 0),
                        .SCRate = If(Month.SCRate, 0),
                        .MonthName = MonthNames.Where(Function(x) x.Key.Replace("I", "") = Month.PayMonth.Substring(0, 2)).Select(Function(x) x.Value).FirstOrDefault()}).ToList()
        End Function
    End Class

End Namespace
