' Provides payroll month queries and administration for a cluster and property: finding the
' current open month, listing months, building a month's currency exchange rate view, checking
' whether a month is closed, and updating a month's end date, service charge and exchange rates.
' Reads go through the PayrollMonth persistence class on the shared DataContext or through the ST
' manager returned by GetST. Writes go through that same persistence class. The accrual payments
' sheet helpers narrow vacation types and employee types to those that apply to monthly payment.
Imports System.Linq.Expressions

Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation.Month

Imports Raldano.Bayan.Persistence

Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST


Namespace Bayan.Business.PR

    Partial Public Class PR

        Inherits Base.BusinessManagerBase
        Implements IPR


#Region "Functions"
#Region "Get Data"

        Public Function GetCurrentPayrollMonth(ClusterCode As String, PropertyCode As String) As Entities.PayrollMonth Implements IPR.GetCurrentPayrollMonth
            ' The current month is the unposted month with the earliest FirstDate. FirstOrDefault
            ' returns Nothing when the property has no months or every month is posted.
            Dim Res = (From P In CType(New Persistence.DBContext.PayrollMonthPrst(DataContext), Core.Framework.Persistence.IPersistence(Of PayrollMonth)).GetAll Where P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.Posted = 0 Order By P.FirstDate).FirstOrDefault
            Return Res
        End Function

        Public Function GetFakePayrollMonth(ClusterCode As String, PropertyCode As String, TargetDate As Date, CutOffDay As Integer, AutoAdjustMonthVacationDaysToCalendarDays As Boolean, MonthDaysModeCode As String) As Entities.PayrollMonth Implements IPR.GetFakePayrollMonth
            ' Only the cluster, property and target date are forwarded to the ST manager, which
            ' builds the month.
            Return GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, TargetDate)
        End Function

        Public Function GetPayrollMonths(ClusterCode As String, PropertyCode As String, IncludePostedMonths As Boolean) As IQueryable(Of PayrollMonth) Implements IPR.GetPayrollMonths
            ' When IncludePostedMonths is True, the inner If always yields True, so every month of
            ' the property is returned. Otherwise only unposted months are returned. The query is
            ' deferred and runs when it is enumerated.
            Return (From o In (CType(New Persistence.DBContext.PayrollMonthPrst(DataContext), Core.Framework.Persistence.IPersistence(Of PayrollMonth)).GetAll) Where o.ClusterCode = ClusterCode AndAlso o.PropertyCode = PropertyCode AndAlso (If(IncludePostedMonths = True, True, o.Posted = False)) Select o)
        End Function

        Public Function GetPayrollMonthCurrencyExchangeRatesView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of CurrencyExchangaRate) Implements IPR.GetPayrollMonthCurrencyExchangeRatesView
            Dim Res As New List(Of CurrencyExchangaRate)
            ' Rates stored for the pay month are added first, so they take precedence over
            ' property defaults for the same currency.
            Dim ExchangeRates As List(Of MonthlyExchangeRate) = GetMonthlyExchangeRates(ClusterCode, PropertyCode, PayMonth).ToList
            For Each Cur As MonthlyExchangeRate In ExchangeRates
                Res.Add(New CurrencyExchangaRate With {.ClusterCode = ClusterCode,
                                                       .PropertyCode = PropertyCode,
                                                       .PayMonth = Cur.PayMonth,
                                                       .CurrencyCode = Cur.CurrencyCode,
                                                       .CurrencyName = Cur.Currency.CurrencyName,
                                                       .CurrencyNameAlternate = Cur.Currency.CurrencyNameAlternate,
                                                       .ExchangeRate = Cur.ExchangeRate})
            Next

            Dim Property0 = GetST.GetProperty(ClusterCode, PropertyCode)
            Dim PropertyCurrencies As List(Of PropertyCurrency) = GetST.GetPropertyCurrencies(ClusterCode, PropertyCode).ToList
            For Each PC In PropertyCurrencies
                ' Property default rates only fill gaps by currency code. For example, if the
                ' month holds USD and the property has USD and EUR, USD keeps the monthly rate and
                ' EUR gets the property rate.
                If Not Res.Exists(Function(CE) CE.CurrencyCode = PC.CurrencyCode) Then
                    Res.Add(New CurrencyExchangaRate With {.ClusterCode = ClusterCode,
                                                           .PropertyCode = PropertyCode,
                                                           .PayMonth = PayMonth,
                                                           .CurrencyCode = PC.CurrencyCode,
                                                           .CurrencyName = PC.Currency.CurrencyName,
                                                           .CurrencyNameAlternate = PC.Currency.CurrencyNameAlternate,
                                                           .ExchangeRate = PC.ExchangeRate})
                End If
            Next

            Return Res
        End Function

#End Region

#Region "Administration"

        Public Function PayrollMonthIsClosed(ClusterCode As String, PropertyCode As String, PayMonth As String) As Boolean Implements IPR.PayrollMonthIsClosed
            Dim payMon = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' A month that does not exist counts as not closed, so callers cannot tell it apart
            ' from an open month.
            If IsNothing(payMon) Then Return False
            Return payMon.Posted
        End Function

        Public Sub UpdatePayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String, EndDate As Date, ServiceChargeAmount As Nullable(Of Decimal), MonthlyExchangeRatesList As List(Of MonthlyExchangeRate)) Implements IPR.UpdatePayrollMonth

            Dim O As Entities.PayrollMonth

            O = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
            ' Checks run in order: existence, then the end date, then the rates list. A missing
            ' month fails before its dates are compared.
            If IsNothing(O) Then Throw New EntityNotExistException()

            ' EndDate must be strictly after StartDate. An EndDate equal to StartDate is rejected.
            If EndDate <= O.StartDate Then Throw New InvalidValueException("EndDate")
            ' A null list and an empty list are both treated as missing, so a month is never saved
            ' without exchange rates.
            If MonthlyExchangeRatesList Is Nothing OrElse MonthlyExchangeRatesList.Count = 0 Then Throw New RequiredFieldException("MonthlyExchangeRates")

            O.EndDate = EndDate
            O.SCAmount = ServiceChargeAmount
            ' The whole rates collection is replaced with the supplied list rather than merged
            ' into it.
            O.MonthlyExchangeRates = MonthlyExchangeRatesList

            Dim PRS As Persistence.DBContext.PayrollMonthPrst = New Persistence.DBContext.PayrollMonthPrst(DataContext)
            PRS.Update(O, True)

        End Sub

        Public Function GetVacationTypesForAccuralPaymentsSheet(ClusterCode As String, PropertyCode As String) As IQueryable(Of VacationType) Implements IPR.GetVacationTypesForAccuralPaymentsSheet
            Dim VT = GetVacationTypesForAccuralPayment(ClusterCode, PropertyCode)
            Return VT
        End Function

        Public Function GetEmployeeTypesForAccuralPaymentsSheet(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As IQueryable(Of EmployeeType) Implements IPR.GetEmployeeTypesForAccuralPaymentsSheet
            ' The authorized types for the logged-in employee are limited to the target property
            ' and reduced to their codes.
            Dim AuthorizedEmployeeEmployeeTypesList As List(Of String) = (From EmpT In GetST.GetAuthorizedEmployeeEmployeeTypesView(ClusterCode, LoginEmployeePropertyCode, LoginEmployeeNumber, PropertyCode) Where EmpT.PropertyCode = PropertyCode).Select(Function(P) P.EmployeeTypeCode).ToList
            ' A type qualifies only if its payment duration code is "M" and its code is in the
            ' authorized list. An empty authorized list therefore returns no types.
            Dim EmpTypes = (From T In GetST.GetEmployeeTypes(ClusterCode, PropertyCode) Where T.PaymentDurationCode = "M" AndAlso AuthorizedEmployeeEmployeeTypesList.Any(Function(x) x = T.EmployeeTypeCode))
            Return EmpTypes
        End Function

#End Region


#End Region

    End Class

End Namespace
