' Builds the city ledger sheet rows for one pay month and document number, restricted to employees
' returned for the given user, and lists non-recurring deductions. The ledger query narrows the
' month's ledgers and passes them to CreateCityLedgerSheet, while SetCityLedgerEntityData rounds
' an amount and stores notes on a ledger entity.
Imports Raldano.Bayan.Base

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR

#Region "City Ledger"
#Region "Public Functions"

    ''' <summary>
    ''' Leaves the entity unchanged when the employee lookup returns Nothing; otherwise rounds to
    ''' the employee currency's decimals away from zero, so 12.345 with 2 decimals becomes 12.35,
    ''' and stores empty notes as Nothing.
    ''' </summary>
    Private Sub SetCityLedgerEntityData(ByVal CityLedgerEntity As Entities.MonthlyPayrollCityLedger, ByVal CityLedgerAmount As Decimal, ByVal Notes As String)
        Dim ObjEmployee As Entities.Employee = GetHR.GetEmployee(CityLedgerEntity.ClusterCode, CityLedgerEntity.PropertyCode, CityLedgerEntity.EmployeeNumber)
        If ObjEmployee Is Nothing Then
            Return
        End If
        CityLedgerEntity.CityLedgerAmount = Math.Round(CityLedgerAmount, ObjEmployee.Currency.CurrencyDecimals, MidpointRounding.AwayFromZero)
        CityLedgerEntity.Notes = If(String.IsNullOrEmpty(Notes), Nothing, Notes)
    End Sub

    Public Function GetCityLedgerSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, UserID As Integer, CurrencyCode As String, ByVal EmployeeTypes As List(Of String), ByVal EmployeeStateCode As String) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger) Implements Interfaces.PR.IPR.GetCityLedgerSheetViewByDocumentNumber
        ' A null type list becomes empty, so the Count = 0 test below admits every employee type.
        If EmployeeTypes Is Nothing Then EmployeeTypes = New List(Of String)
        Dim objInnerCityLedgerData = From E In GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True) Select E
        ' A ledger is kept only if its document number matches, its employee appears in the user's
        ' employee list, and its payroll currency matches; an empty state code admits any state.
        Dim CityLedgerData = From CityLedger In GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth) Where CityLedger.DocumentNumber = DocumentNumber AndAlso
                             objInnerCityLedgerData.Any(Function(x) x.EmployeeNumber = CityLedger.EmployeeNumber) AndAlso
                             CityLedger.MonthlyPayroll.CurrencyCode = CurrencyCode AndAlso
                             (EmployeeTypes.Count = 0 OrElse EmployeeTypes.Contains(CityLedger.MonthlyPayroll.Employee.EmployeeTypeCode)) AndAlso
                             (String.IsNullOrEmpty(EmployeeStateCode) OrElse CityLedger.MonthlyPayroll.Employee.EmployeeStateCode = EmployeeStateCode)
        Return CreateCityLedgerSheet(CityLedgerData)
    End Function

    Public Function GetNonRecurringDeductions(ClusterCode As String, PropertyCode As String) As System.Linq.IQueryable(Of Entities.Deduction) Implements Interfaces.PR.IPR.GetNonRecurringDeductions
        ' Keeps only deductions whose Recurring flag is False.
        Return From Deduction In GetST.GetDeductions(ClusterCode, PropertyCode) Where Deduction.Recurring = False
    End Function
#End Region
#End Region

End Class
End Namespace
