' Bayan PR helpers for the view of an employee's recurring deductions for a payroll month, which the other
' Bayan PR files call; they follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Bayan.Interfaces.PR
Imports System.Data.SqlClient
Imports Raldano.Bayan.Base
Imports System.Transactions

Namespace Bayan.Business.PR

    Partial Public Class PR

    Private Function GetEmployeeRecurringDeductionsViewByPayrollMonth(ByVal ClusterCode As String, _
                                                                      ByVal PropertyCode As String, _
                                                                      ByVal EmployeeNumber As String, _
                                                                      ByVal PayMonth As String, _
                                                                      ByVal IgnoreDateRange As Boolean, _
                                                                      ByVal EmployeeUnitID As Integer, _
                                                                      ByVal EmployeeOccupationCode As String, _
                                                                      ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringDeduction)

        ' A missing payroll month throws EntityNotExistException. Its dates are used only when
        ' selecting property deductions.
        Dim NewPayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim FirstDate As Date
        Dim LastDate As Date
        If Not NewPayrollMonth Is Nothing Then
            FirstDate = NewPayrollMonth.FirstDate
            LastDate = NewPayrollMonth.LastDate
        Else
            Throw New EntityNotExistException
        End If

        Dim Result As New List(Of EmployeeRecurringDeduction)
        ' Profile deductions come first and property deductions are appended after them. The two
        ' lists are not merged with each other here, so a code can appear twice.
        Result = Me.GetEmployeeProfileDeductions(ClusterCode, PropertyCode, EmployeeNumber)
        Result.AddRange(Me.GetEmployeePropertyDeductions(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, IgnoreDateRange, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode, FirstDate, LastDate))
        Return Result
    End Function

    End Class

End Namespace
