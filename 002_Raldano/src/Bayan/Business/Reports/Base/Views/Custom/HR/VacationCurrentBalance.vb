' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/VacationCurrentBalance.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.Base
Imports Raldano.Bayan.Business.Reports.CustomReportViews.HR
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.Views.Custom.HR
    ''' <summary>
    ''' Extends EmployeeBase with the three unit levels, the employee's own unit, a parent unit and
    ''' the current balance for one vacation type, so each instance holds one employee paired with a
    ''' single vacation type.
    ''' </summary>
    Public Class VacationCurrentBalance
        Inherits EmployeeBase

        ''' <summary>
        ''' Level1
        ''' </summary>
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1UnitNameAlternate As String
        ''' <summary>
        ''' Record orders are Integer?, so Nothing marks a unit with no order value, which is
        ''' distinct from an order of 0.
        ''' </summary>
        Public Property Level1UnitRecordOrder As Integer?


        ''' <summary>
        ''' Level2
        ''' </summary>
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2UnitNameAlternate As String
        Public Property Level2UnitRecordOrder As Integer?

        ''' <summary>
        ''' Level3
        ''' </summary>
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3UnitNameAlternate As String
        Public Property Level3UnitRecordOrder As Integer?

        ''' <summary>
        ''' Employee Unit
        ''' </summary>
        Public Property EmployeeUnitID As Integer
        Public Property EmployeeUnitCode As String
        Public Property EmployeeUnitName As String
        Public Property EmployeeUnitNameAlternate As String
        Public Property EmployeeUnitRecordOrder As Integer?

        ''' <summary>
        ''' EmployeeUnitID reads 0 when unset, but ParentUnitID is nullable and is Nothing when no
        ''' parent unit is given.
        ''' </summary>
        Public Property ParentUnitID As Integer?


        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String

        ''' <summary>
        ''' The balance is Decimal, so fractional balances such as 2.5 are held exactly.
        ''' </summary>
        Public Property CurrentBalance As Decimal

    End Class
End Namespace
