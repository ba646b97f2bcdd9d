' Declares plain data classes for monthly payroll payslip reporting: the payslip report class
' deriving from MonthlyPayrollBase, a termination record keyed by cluster, property and employee,
' an allowance type with an in-kind flag, and a flat vacation row per employee and pay month.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Core.Collections.Generic
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Business.Base
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Resources.EntitiesExtensions
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports


Partial Public Class PayslipReport

    Inherits MonthlyPayrollBase

End Class

''' <summary>
''' Class to contain employee terminations in a specific pay month
''' </summary>
Public Class CareerTermination

    ''' <summary>
    ''' The cluster code
    ''' </summary>
    Property ClusterCode As String

    ''' <summary>
    ''' The property code
    ''' </summary>
    Property PropertyCode As String

    ''' <summary>
    ''' The employee number
    ''' </summary>
    Property EmployeeNumber As String

    ''' <summary>
    ''' The movement date
    ''' </summary>
    Property MovementDate As Date

End Class

''' <summary>
''' Reuses every member of the payslip allowance and adds only the in-kind marker.
''' </summary>
Public Class MonthlyPayrollAllowance
    Inherits Payroll.Payslip.Allowance
    ''' <summary>
    ''' Unset values stay False, the Boolean default.
    ''' </summary>
    Property InKind As Boolean
End Class

''' <summary>
''' One flat row per employee, pay month and vacation type, carrying the type's names, days and
''' amount beside salary and pay-month dates.
''' </summary>
Public Class EmployeeVacationView
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property PayMonth As String
    Public Property VacationTypeCode As String
    Public Property VacationTypeName As String
    Public Property VacationTypeNameAlternate As String
    Public Property VacationDays As Decimal
    Public Property Amount As Decimal
    ''' <summary>
    ''' These four dates are nullable, so an unset date stays Nothing rather than a default date.
    ''' </summary>
    Public Property PayMonthFirstDate As Date?
    Public Property PayMonthLastDate As Date?
    Public Property PayMonthEndDate As Date?
    Public Property PayMonthStartDate As Date?
    Public Property BasicSalary As Decimal
    Public Property MonthPayrollDays As Decimal
    Public Property AdjustmentFlag As String
    Public Property StartDate As Date
    ''' <summary>
    ''' Defaults to False when not assigned.
    ''' </summary>
    Public Property Terminated As Boolean

End Class


End Namespace
