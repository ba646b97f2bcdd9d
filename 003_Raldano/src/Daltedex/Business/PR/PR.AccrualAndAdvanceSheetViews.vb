' Builds payroll sheet views of monthly accrual payments and salary advances that are limited to
' the employees returned by GetHR.GetEmployeesByUserID for the given user, cluster and property.
' Each function composes deferred LINQ queries: one selects the user's employees, and the other
' selects payroll rows whose employee is in that set and whose payroll currency matches. Optional
' state and employee-type filters are also applied. The composed query is then handed to a
' Create... builder, which produces the returned list.
Imports System.Web
Imports Raldano.Daltedex.Entities
Imports System.Collections.Generic
Imports System.Linq
Imports System.Linq.Expressions
Imports Microsoft.VisualBasic
Imports Raldano.Daltedex.Interfaces.PR
Imports Raldano.Daltedex.Services.Validations.PR
Imports Raldano.Daltedex.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll
Imports Raldano.Daltedex.Services.Caching
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Messages
Imports System.Transactions
Imports Raldano.Core
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Reports.BasicSalaries
Imports HelperFn.LinqHelper
Imports HelperFn

Namespace Daltedex.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Views"


#Region "By Sheet"

#Region "View for Sheet"

#Region "Scalar"

        Public Function GetMonthlyAccuralPaymentsSheetView(ClusterCode As String, PropertyCode As String, PayMonth As String, VacationTypeCode As String, CurrencyCode As String, EmployeeStateCode As String, EmployeeTypes As String, UserID As Integer) As List(Of AccuralPayment) Implements IPR.GetMonthlyAccuralPaymentsSheetView
            Dim _CurrencyCode = CurrencyCode
            Dim _EmployeeStateCode = EmployeeStateCode
            Dim _FilterEmployeeTypes = New List(Of String)
            Dim _Q As IQueryable(Of MonthlyPayrollAccrualPayment)
            Dim _R As List(Of AccuralPayment)
            Dim _HREmployeeNumbers As IQueryable(Of String)


            ' A null or empty EmployeeTypes leaves the filter list empty, which disables type
            ' filtering below; "A,B" yields two codes.
            If Not String.IsNullOrEmpty(EmployeeTypes) Then
                Dim _EmployeeTypes() = EmployeeTypes.Split(","c)
                _FilterEmployeeTypes = _EmployeeTypes.ToList
            End If

            ' Deferred query of employee numbers; an empty state code or empty type list matches
            ' every employee.
            _HREmployeeNumbers = (From E In GetHR.GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True) _
                        Where (String.IsNullOrEmpty(_EmployeeStateCode) OrElse E.EmployeeStateCode = _EmployeeStateCode) AndAlso (_FilterEmployeeTypes.Count = 0 OrElse _FilterEmployeeTypes.Any(Function(x) x = E.EmployeeTypeCode)) _
                        Select E.EmployeeNumber)

            ' Currency is always required here, unlike state and type, so a payroll row in another
            ' currency is excluded even for a permitted employee.
            _Q = (From C In GetMonthlyPayrollAccuralPayments(ClusterCode, PropertyCode, PayMonth, VacationTypeCode) _
                  Where _HREmployeeNumbers.Any(Function(x) x = C.EmployeeNumber) _
                  AndAlso C.MonthlyPayroll.CurrencyCode = _CurrencyCode)

            ' The builder receives the unexecuted query together with the cluster, property and
            ' month.
            _R = CreateMonthlyPayrollAccuralPaymentView(ClusterCode, PropertyCode, PayMonth, _Q)

            Return _R
        End Function

        Public Function GetSalaryAdvanceSheetViewByDocumentNumber(ClusterCode As String, Propertycode As String, PayMonth As String, DocumentNumber As String, UserID As Integer, CurrencyCode As String, EmployeeTypes As List(Of String), EmployeeStateCode As String) As List(Of Advance) Implements IPR.GetSalaryAdvanceSheetViewByDocumentNumber
            Dim _CurrencyCode = CurrencyCode
            Dim _DocumentNumber = DocumentNumber
            Dim _EmployeeStateCode = EmployeeStateCode
            Dim _FilterEmployeeTypes = EmployeeTypes
            ' Treats a missing list the same as an empty one, so no type filter applies.
            If _FilterEmployeeTypes Is Nothing Then
                _FilterEmployeeTypes = New List(Of String)
            End If
            ' Employees are not filtered here; state and type are checked on each advance's
            ' payroll employee instead.
            Dim _HREmployees = (From E In GetHR.GetEmployeesByUserID(ClusterCode, Propertycode, UserID, True)
                                Select E)

            Dim _W = GetMonthlyPayrollAdvances(ClusterCode, Propertycode, PayMonth)
            ' A row is kept only if its document number and currency match, its employee belongs
            ' to the user's set, and it passes the optional type and state filters.
            Dim _Emp = (From Advance In _W Where Advance.DocumentNumber = _DocumentNumber AndAlso _HREmployees.Any(Function(x) x.EmployeeNumber = Advance.EmployeeNumber) AndAlso Advance.MonthlyPayroll.CurrencyCode = _CurrencyCode AndAlso (_FilterEmployeeTypes.Count = 0 OrElse _FilterEmployeeTypes.Contains(Advance.MonthlyPayroll.Employee.EmployeeTypeCode)) AndAlso (String.IsNullOrEmpty(_EmployeeStateCode) OrElse Advance.MonthlyPayroll.Employee.EmployeeStateCode = _EmployeeStateCode))

            Dim _R = CreateSalaryAdvanceSheet(ClusterCode, Propertycode, _Emp)
            Return _R

        End Function

#End Region

#End Region

#End Region


#End Region
    End Class
End Namespace
