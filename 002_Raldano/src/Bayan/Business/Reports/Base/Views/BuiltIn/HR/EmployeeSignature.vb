' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeSignature.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General

Namespace Bayan.Business.Reports.Views.BuiltIn.HR

    ''' <summary>
    ''' Report row that adds the three-level unit hierarchy, the employee's own unit and occupation
    ''' to EmployeeBase, plus raw signature bytes; unlike HR.Employee it carries no grade, currency,
    ''' state or salary columns.
    ''' </summary>
    Public Class EmployeeSignature
        Inherits EmployeeBase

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
        ''' EmployeeUnitID is non-nullable and reads 0 when unset, while ParentUnitID is nullable,
        ''' so a unit with no parent can be held as Nothing.
        ''' </summary>
        Public Property EmployeeUnitID As Integer
        Public Property EmployeeUnitCode As String
        Public Property EmployeeUnitName As String
        Public Property EmployeeUnitNameAlternate As String
        Public Property EmployeeUnitRecordOrder As Integer?

        Public Property ParentUnitID As Integer?

        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String

        ''' <summary>
        ''' Signature is a Byte array that can be Nothing, so code that renders it must check before
        ''' reading its length.
        ''' </summary>
        Public Property Signature As Byte()
    End Class

End Namespace
