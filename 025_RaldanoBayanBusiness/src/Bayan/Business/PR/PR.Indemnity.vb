' The indemnity days of one employee that PR.AutoCreditDeductionAndIndemnity (CalculateIndemnity) calls and no file holds. It uses
' the two helpers of PR.IndemnityRulesAndCalculationViews that were written for it and that nothing else calls:
' GetIndemnityRulesByOccupation (the slices) and GetIndemnityVacationDays (days that do not count).
Imports Raldano.Bayan.Entities

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Works out the employee's indemnity days up to the end of the payroll month (or the
        ''' termination date, if earlier). The service period runs from IndemnityStartDate (else
        ''' CorporateStartDate, else StartDate), plus ExtraDays, less the unpaid days when the setup
        ''' subtracts them from the slices. Each rule row gives IndemnityDaysPerYear for the service
        ''' years up to its ServiceYears; years beyond the last row use the last row's rate. A
        ''' voluntary termination multiplies by the rule's VoluntaryTerminationFactor (the last
        ''' slice's factor for all slices when the setup says so). Below the minimum service years
        ''' (unless ignored) the days are 0. IndemnityPeriodInDays returns the counted service days.
        ''' </summary>
        Private Sub CalculateIndemnityForEmployee(ByVal Employee As Employee, ByVal PayrollMonth As PayrollMonth, ByVal IndemnityRules As IQueryable(Of IndemnityRule),
                                                  ByVal IndemnitySetup As IndemnitySetup, ByVal IndemnityAllowance As Allowance, ByVal IgnoreIndemnityMinimumServiceYears As Boolean,
                                                  ByRef IndemnityDays As Decimal, ByRef IndemnityPeriodInDays As Decimal, ByVal ExtraDays As Decimal)
            IndemnityDays = 0
            IndemnityPeriodInDays = 0

            Dim StartDate As Date = If(Employee.IndemnityStartDate, If(Employee.CorporateStartDate, Employee.StartDate))
            Dim EndDate As Date = PayrollMonth.LastDate.Date
            If Employee.TerminationDate.HasValue AndAlso Employee.TerminationDate.Value.Date < EndDate Then EndDate = Employee.TerminationDate.Value.Date
            If EndDate < StartDate Then Exit Sub

            Dim PeriodDays As Decimal = CDec((EndDate - StartDate).TotalDays) + 1 + ExtraDays
            If IndemnitySetup.UnpaidDaysSubtractedFromIndemnitySlices AndAlso IndemnityAllowance IsNot Nothing Then
                ' Only the days beyond the entitlement (unpaid, or taken above it) are taken off.
                Dim UnpaidDays As Decimal = GetIndemnityVacationDays(Employee, PayrollMonth, IndemnityAllowance.AllowanceCode, StartDate, EndDate, Not IndemnitySetup.PreviousIndemnityNotPaid)
                If UnpaidDays > 0 Then PeriodDays -= UnpaidDays
            End If
            If PeriodDays <= 0 Then Exit Sub
            IndemnityPeriodInDays = PeriodDays

            Dim ServiceYears As Decimal = PeriodDays / 365D
            If Not IgnoreIndemnityMinimumServiceYears AndAlso IndemnitySetup.MinimumServiceYears.HasValue AndAlso ServiceYears < IndemnitySetup.MinimumServiceYears.Value Then Exit Sub

            Dim Slices As DataTable = GetIndemnityRulesByOccupation(IndemnityRules, Employee.OccupationCode, False)
            Dim Rows As List(Of DataRow) = Slices.Rows.Cast(Of DataRow).
                Where(Function(R) CBool(R("Foreigner")) = Employee.Foreigner).
                OrderBy(Function(R) CDec(R("ServiceYears"))).ToList
            If Rows.Count = 0 Then Rows = Slices.Rows.Cast(Of DataRow).OrderBy(Function(R) CDec(R("ServiceYears"))).ToList
            If Rows.Count = 0 Then Exit Sub

            Dim Voluntary As Boolean = Employee.LastCareerTermination IsNot Nothing AndAlso Employee.LastCareerTermination.Voluntary
            Dim LastFactor As Decimal = 1D
            Dim Days As Decimal = 0
            Dim SliceStart As Decimal = 0
            For i As Integer = 0 To Rows.Count - 1
                Dim SliceEnd As Decimal = If(i = Rows.Count - 1, Decimal.MaxValue, CDec(Rows(i)("ServiceYears")))
                If ServiceYears <= SliceStart Then Exit For
                Dim YearsInSlice As Decimal = Math.Min(ServiceYears, SliceEnd) - SliceStart
                Dim Factor As Decimal = If(Voluntary AndAlso Not IsDBNull(Rows(i)("VoluntaryTerminationFactor")), CDec(Rows(i)("VoluntaryTerminationFactor")), 1D)
                LastFactor = Factor
                Days += YearsInSlice * CInt(Rows(i)("IndemnityDaysPerYear")) * If(IndemnitySetup.UseLastIndemnitySliceVoluntaryTerminationFactor, 1D, Factor)
                SliceStart = SliceEnd
            Next
            If IndemnitySetup.UseLastIndemnitySliceVoluntaryTerminationFactor Then Days *= LastFactor

            IndemnityDays = Days
        End Sub

    End Class

End Namespace
