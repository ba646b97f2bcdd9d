' Holds one employee row for training reports. It adds to the inherited base the code, name,
' alternate name and record order of three unit levels and of the employee's own unit, plus grade,
' occupation and employee type. Every member is an auto-property with no logic, so values come
' only from whoever fills the object.
Namespace Bayan.Business.Reports.Views.BuiltIn.Training
    Public Class Employee

        Inherits Raldano.Bayan.Business.Reports.Views.BuiltIn.General.EmployeeBase

        Property Level1UnitCode As String

        Property Level1UnitName As String

        Property Level1UnitNameAlternate As String

        ''' <summary>
        ''' Integer? lets a level have no record order, unlike the non-nullable EmployeeUnitID.
        ''' </summary>
        Property Level1UnitRecordOrder As Integer?


        Property Level2UnitCode As String

        Property Level2UnitName As String

        Property Level2UnitNameAlternate As String

        Property Level2UnitRecordOrder As Integer?


        Property Level3UnitCode As String

        Property Level3UnitName As String

        Property Level3UnitNameAlternate As String

        Property Level3UnitRecordOrder As Integer?

        Property EmployeeUnitID As Integer

        Property EmployeeUnitCode As String

        Property EmployeeUnitName As String

        Property EmployeeUnitNameAlternate As String

        Property EmployeeUnitRecordOrder As Integer?

        ''' <summary>
        ''' Nullable, so a unit without a parent can hold Nothing rather than 0.
        ''' </summary>
        Property ParentUnitID As Integer?

        Property GradeCode As String
        Property GradeName As String
        Property GradeNameAlternate As String


        Property OccupationCode As String
        Property OccupationName As String
        Property OccupationNameAlternate As String


        Property EmployeeTypeCode As String
        Property EmployeeTypeName As String
        Property EmployeeTypeNameAlternate As String

    End Class

End Namespace
