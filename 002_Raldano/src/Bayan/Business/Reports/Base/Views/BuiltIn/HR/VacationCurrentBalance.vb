' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/VacationCurrentBalance.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR


    ''' <summary>
    ''' Report row that joins EmployeeBase with the same unit-hierarchy columns as HR.Employee and a
    ''' single vacation type with its CurrentBalance; EmployeeBase is named with its full namespace
    ''' here instead of through an Imports line.
    ''' </summary>
    Public Class VacationCurrentBalance
        Inherits Raldano.Bayan.Business.Reports.Views.BuiltIn.General.EmployeeBase

        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1UnitNameAlternate As String
        Public Property Level1UnitRecordOrder As Integer?
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2UnitNameAlternate As String
        Public Property Level2UnitRecordOrder As Integer?
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3UnitNameAlternate As String
        Public Property Level3UnitRecordOrder As Integer?
        ''' <summary>
        ''' EmployeeUnitID reads 0 when unset and ParentUnitID reads Nothing, because only the
        ''' latter is nullable.
        ''' </summary>
        Public Property EmployeeUnitID As Integer
        Public Property EmployeeUnitCode As String
        Public Property EmployeeUnitName As String
        Public Property EmployeeUnitNameAlternate As String
        Public Property EmployeeUnitRecordOrder As Integer?
        Public Property ParentUnitID As Integer?

        Public Property VacationTypeCode As String
        Public Property VacationTypeName As String
        Public Property VacationTypeNameAlternate As String
        ''' <summary>
        ''' CurrentBalance is a non-nullable Decimal, so a row without a balance value reads 0
        ''' rather than Nothing.
        ''' </summary>
        Public Property CurrentBalance As Decimal

    End Class


End Namespace
