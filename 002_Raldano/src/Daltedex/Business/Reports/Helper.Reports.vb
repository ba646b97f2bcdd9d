Imports System.Data.Entity
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.Reports.ReportViews

Namespace Daltedex.Business.Reports
''' <summary>
''' The filter values, currency, pay month and employee look-ups that the reports read through
''' Helper.
''' </summary>
Partial Public Module Helper

#Region "Filter values"
    Public Function GetIntegerSingleValue(ByRef FilterCriteiraObj As FilterCriteira, Description As String) As Integer
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetStringSingleValue(ByRef FilterCriteiraObj As FilterCriteira, Description As String) As String
        Return CStr(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetNumberOfDecimals(ByRef FilterCriteiraObj As FilterCriteira, Description As String) As Integer
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetRankStep(ByRef FilterCriteiraObj As FilterCriteira, Description As String) As Integer
        Return CInt(GetSingleValueFromOtherOptions(FilterCriteiraObj, Description))
    End Function
    Public Function GetAllowanceType(ByRef FilterCriteiraObj As FilterCriteira) As AllowanceType
        Return GetSelectedOtherOptionValue(Of AllowanceType)(FilterCriteiraObj).First
    End Function
    ''' <summary>
    ''' The date of the UpToDate selection; Nothing when there is none or it was never filled.
    ''' </summary>
    Public Function GetUpToDate(ByRef FilterCriteiraObj As FilterCriteira) As Date
        ' Reading the Value of a Nothing selection would throw, so the OrElse chain checks for a
        ' missing selection before it checks Value and then converts with CDate. An unfilled value
        ' that converts to New Date counts the same as no selection.
        Dim Selection = FilterCriteiraObj.DateSelectionList.FirstOrDefault(Function(D) D.Key = DateSelectionEnum.UpToDate)
        If Selection Is Nothing OrElse Selection.Value Is Nothing OrElse CDate(Selection.Value) = New Date Then
            ' In a function that returns Date, Nothing becomes the default Date (New Date), so
            ' callers must compare against New Date rather than test for Nothing.
            Return Nothing
        End If
        Return CDate(Selection.Value)
    End Function
#End Region

#Region "Currencies"
    ''' <summary>
    ''' Shared by GetCurrencyView and GetLocalCurrency so both build the name and format the same
    ''' way. CurrencyDecimals of 2 gives "#,##0.00". Math.Max clamps a negative count to zero,
    ''' because New String throws on a negative length.
    ''' </summary>
    Private Function NewCurrencyView(Currency As Currency, DisplayAlternateNames As Boolean) As CurrencyView
        Return New CurrencyView With {.CurrencyCode = Currency.CurrencyCode,
                                      .CurrencyName = If(DisplayAlternateNames, Currency.CurrencyNameAlternate, Currency.CurrencyName),
                                      .CurrencyDecimals = Currency.CurrencyDecimals,
                                      .CurrencyFormat = "#,##0." & New String("0"c, Math.Max(Currency.CurrencyDecimals, 0))}
    End Function

    ''' <summary>
    ''' Every currency with its name (alternate name when asked) and its number format.
    ''' </summary>
    Public Function GetCurrencyView(ByRef DataContext As DaltedexEntities, ByVal DisplayAlternateNames As Boolean) As List(Of CurrencyView)
        ' AsEnumerable moves the work into memory before the Select, because LINQ to Entities
        ' cannot translate a call to NewCurrencyView into SQL.
        Return (From C In New CurrencyPrst(DataContext).GetAll().AsEnumerable() Select NewCurrencyView(C, DisplayAlternateNames)).ToList()
    End Function

    ''' <summary>
    ''' The property's local currency: the property currency that converts at a rate of 1.
    ''' Nothing when the property has none.
    ''' </summary>
    Public Function GetLocalCurrency(ByRef DataContext As DaltedexEntities, ByVal ClusterCode As String, ByVal PropertyCode As String) As CurrencyView
        ' The currency of the property's country, as the line's AR2 declaration reads it (P.Country.Currency).
        Dim Local = (From P In New PropertyPrst(DataContext).GetAll()
                     Where P.ClusterCode = ClusterCode And P.PropertyCode = PropertyCode
                     Select P.Country.Currency).FirstOrDefault()
        ' FirstOrDefault yields Nothing when no property matches the codes or when its country has
        ' no currency.
        If Local Is Nothing Then Return Nothing
        ' False is passed, so the local currency always carries its primary name whatever the
        ' report's alternate-name setting is.
        Return NewCurrencyView(Local, False)
    End Function

    ''' <summary>
    ''' The monthly exchange rate of each currency of the property's employees, for each pay month.
    ''' A month without a stored rate gives 1.
    ''' </summary>
    Public Function GetExchangeRates(ByVal DataContext As DaltedexEntities, ByVal PR As PR.PR, ByVal PayMonths As List(Of String), ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of ExchangeRateView)
        ' These are the distinct currency codes of the property's employees. Employees with no
        ' currency are left out, so they never produce a rate row.
        Dim CurrencyCodes As List(Of String) = (From E In New EmployeePrst(DataContext).GetAll()
                                                Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode And E.CurrencyCode IsNot Nothing
                                                Select E.CurrencyCode Distinct).ToList()
        ' Every stored rate for the months is loaded in one query, and PayMonths.Contains becomes
        ' an IN list in SQL. The matching after this runs in memory.
        Dim Stored = (From R In DataContext.Set(Of MonthlyExchangeRate)()
                      Where R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode And PayMonths.Contains(R.PayMonth)).ToList()
        ' Builds every currency and month pair, so 2 currencies over 3 months give 6 rows. A pair
        ' with no stored rate gets 1.0. If two stored rows share a currency and month, the first
        ' one is used.
        Return (From CurrencyCode In CurrencyCodes
                From PayMonth In PayMonths
                Let Rate = Stored.FirstOrDefault(Function(R) R.CurrencyCode = CurrencyCode And R.PayMonth = PayMonth)
                Select New ExchangeRateView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .CurrencyCode = CurrencyCode, .PayMonth = PayMonth,
                                                  .MExchangeRate = If(Rate Is Nothing, 1.0, Rate.ExchangeRate)}).ToList()
    End Function
#End Region

#Region "Pay months"
    ''' <summary>
    ''' The years of the property's pay months ("MM/yyyy"), each once, as Key/Value pairs.
    ''' </summary>
    Public Function GetYearDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of Object)
        ' The months are ordered by FirstDate and not by the PayMonth text, because "MM/yyyy"
        ' strings do not sort in calendar order.
        Dim PayMonths = (From PM In New PayrollMonthPrst(DataContext).GetAll()
                         Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode
                         Order By PM.FirstDate Select PM.PayMonth).ToList()
        Dim Years As New List(Of Object)
        ' Substring(3, 4) takes the year from "MM/yyyy", so "03/2024" gives "2024". A PayMonth
        ' shorter than seven characters throws here.
        For Each PayYear In PayMonths.Select(Function(P) P.Substring(3, 4)).Distinct()
            ' Key and Value hold the same year text.
            Years.Add(New With {.Key = PayYear, .Value = PayYear})
        Next
        Return Years
    End Function

    ''' <summary>
    ''' The property's posted pay months, oldest first.
    ''' </summary>
    Public Function GetPostedPayRollMonthDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of String)
        ' Only months flagged Posted are returned, and they come in FirstDate order.
        Return (From PM In New PayrollMonthPrst(DataContext).GetAll()
                Where PM.ClusterCode = ClusterCode And PM.PropertyCode = PropertyCode And PM.Posted
                Order By PM.FirstDate Select PM.PayMonth).ToList()
    End Function

    ''' <summary>
    ''' The bank transfers of the employees and pay months in the filter.
    ''' </summary>
    Public Function GetMonthlyPayRollBankTransfareDS(ByRef DataContext As DbContext, ByVal ClusterCode As String, ByVal PropertyCode As String, ByRef FilterView As IQueryable(Of FilterView)) As IQueryable(Of MonthlyPayrollBankTransfer)
        ' The result is deferred and composed with FilterView into one query, which runs only when
        ' the caller enumerates it.
        Return From BT In DataContext.Set(Of MonthlyPayrollBankTransfer)()
               Join F In FilterView On BT.ClusterCode Equals F.ClusterCode And BT.PropertyCode Equals F.PropertyCode And BT.PayMonth Equals F.PayMonth And BT.EmployeeNumber Equals F.EmployeeNumber
               Where BT.ClusterCode = ClusterCode And BT.PropertyCode = PropertyCode
               Select BT
    End Function
#End Region

#Region "Employees and units"
    ''' <summary>
    ''' The filtered employees with the name the names mode asks for (alternate names when asked).
    ''' </summary>
    Public Function GetEmployeesName(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean, EmployeeNamesMode As Constants.EmployeeNamesModeEnum, ByRef FilterView As IQueryable(Of FilterView)) As List(Of EmployeeView)
        ' The join matches an employee once for each FilterView row, and there may be one row per
        ' pay month. After loading, GroupBy keeps the first record for each employee number so
        ' that each employee appears once.
        Dim Employees = (From E In New EmployeePrst(DataContext).GetAll()
                         Join F In FilterView On E.ClusterCode Equals F.ClusterCode And E.PropertyCode Equals F.PropertyCode And E.EmployeeNumber Equals F.EmployeeNumber
                         Where E.ClusterCode = ClusterCode And E.PropertyCode = PropertyCode
                         Select E).ToList().GroupBy(Function(E) E.EmployeeNumber).Select(Function(G) G.First())
        ' For example, with alternate names on and FullNames mode, the name is
        ' EmployeeFullNameAlternate. Any mode other than ShortNames or FullNames falls back to the
        ' standard name.
        Return (From E In Employees
                Select New EmployeeView With {
                    .ClusterCode = E.ClusterCode,
                    .PropertyCode = E.PropertyCode,
                    .EmployeeNumber = E.EmployeeNumber,
                    .EmployeeName = If(DisplayAlternateNames,
                                       If(EmployeeNamesMode = Constants.EmployeeNamesModeEnum.ShortNames, E.EmployeeShortNameAlternate,
                                          If(EmployeeNamesMode = Constants.EmployeeNamesModeEnum.FullNames, E.EmployeeFullNameAlternate, E.EmployeeStandardNameAlternate)),
                                       If(EmployeeNamesMode = Constants.EmployeeNamesModeEnum.ShortNames, E.EmployeeShortName,
                                          If(EmployeeNamesMode = Constants.EmployeeNamesModeEnum.FullNames, E.EmployeeFullName, E.EmployeeStandardName)))}).ToList()
    End Function

    ''' <summary>
    ''' The property's admin units by UnitID, each with its level (1 for a unit without a parent)
    ''' and, below level 3, the level 3 unit it hangs from.
    ''' </summary>
    Public Function GetThreeLevelAdminUnits(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, DisplayAlternateNames As Boolean) As Dictionary(Of Integer, AdminUnitView)
        ' UnitLevel 0 means the level is not yet computed. Only units without a parent start
        ' resolved, at level 1. ToDictionary throws if two units share a UnitID.
        Dim AdminUnits As Dictionary(Of Integer, AdminUnitView) =
            (From U In New AdminUnitPrst(DataContext).GetAll()
             Where U.ClusterCode = ClusterCode And U.PropertyCode = PropertyCode
             Select New AdminUnitView With {.UnitID = U.UnitID, .ParentUnitID = U.ParentUnitID, .UnitCode = U.UnitCode,
                                            .UnitLevel = If(U.ParentUnitID.HasValue, 0, 1),
                                            .UnitName = If(DisplayAlternateNames, U.UnitNameAlternate, U.UnitName),
                                            .RecordOrder = U.RecordOrder}).ToDictionary(Function(U) U.UnitID)
        ' SetUnitLevel changes the unit objects but never the dictionary, so enumerating Values
        ' while it runs is allowed.
        For Each Unit In AdminUnits.Values
            SetUnitLevel(Unit, AdminUnits)
        Next
        Return AdminUnits
    End Function

    ''' <summary>
    ''' Fills in the level of an unresolved unit after first resolving its parent recursively. A
    ''' unit already resolved returns at once, so each chain is walked only once.
    ''' </summary>
    Private Sub SetUnitLevel(Unit As AdminUnitView, AdminUnits As Dictionary(Of Integer, AdminUnitView))
        If Unit.UnitLevel <> 0 Then Return
        ' The parent must belong to the same property's dictionary, or the lookup throws
        ' KeyNotFoundException.
        Dim ParentUnit As AdminUnitView = AdminUnits(Unit.ParentUnitID.Value)
        SetUnitLevel(ParentUnit, AdminUnits)
        ' Suppose a root is level 1, so its child is 2 and its grandchild is 3. A level 4 unit
        ' gets the level 3 unit as its ParentLevelUnit. A level 5 unit copies its level 4 parent's
        ' link, which is that same level 3 unit. Units at levels 1 to 3 are never given one here.
        If ParentUnit.UnitLevel = 3 Then
            Unit.ParentLevelUnit = ParentUnit
        ElseIf ParentUnit.UnitLevel > 3 Then
            Unit.ParentLevelUnit = ParentUnit.ParentLevelUnit
        End If
        Unit.UnitLevel = ParentUnit.UnitLevel + 1
    End Sub
#End Region

#Region "Session selections"
    ''' <summary>The vacation type codes the user selected in this session (as the Bayan helper reads them).</summary>
    Public Function GetVacationTypesArray(ByRef DataContext As DaltedexEntities, ClusterCode As String, PropertyCode As String, SessionID As String) As List(Of String)
        Dim prst As New VacationTypesArrayPrst(DataContext)
        ' Only rows stored under this SessionID count, so selections saved by other sessions for
        ' the same property are ignored.
        Return (From E In prst.GetAll Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.SessionID = SessionID Select E.VacationTypeCode).ToList
    End Function
#End Region

End Module
End Namespace
