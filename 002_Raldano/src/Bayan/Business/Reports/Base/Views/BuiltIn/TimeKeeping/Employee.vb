' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/TimeKeeping/Employee.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General

Namespace Bayan.Business.Reports.Views.BuiltIn.TimeKeeping

    ''' <summary>
    ''' Time-keeping view of an employee on EmployeeBase with the unit hierarchy, grade, occupation,
    ''' four-part name and alternate name, type, state, dates, photo, nationality and two
    ''' time-keeping numbers; it does not inherit HR.Employee, so changes there do not reach this
    ''' class.
    ''' </summary>
    Public Class Employee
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
        ''' As in the HR view, EmployeeUnitID reads 0 when unset and ParentUnitID reads Nothing,
        ''' since only the latter is nullable.
        ''' </summary>
        Public Property EmployeeUnitID As Integer
        Public Property EmployeeUnitCode As String
        Public Property EmployeeUnitName As String
        Public Property EmployeeUnitNameAlternate As String
        Public Property EmployeeUnitRecordOrder As Integer?
        Public Property ParentUnitID As Integer?
        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property GradeNameAlternate As String
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String
        ''' <summary>
        ''' The name is held as four separate parts, each with an alternate counterpart; the class
        ''' does not join them into a full name.
        ''' </summary>
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property EmployeeNameAlternate1 As String
        Public Property EmployeeNameAlternate2 As String
        Public Property EmployeeNameAlternate3 As String
        Public Property EmployeeNameAlternate4 As String
        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeName As String
        Public Property EmployeeTypeNameAlternate As String
        Public Property EmployeeStateCode As String
        Public Property EmployeeStateName As String
        Public Property EmployeeStateNameAlternate As String
        Public Property Archived As Boolean
        ''' <summary>
        ''' Among the dates only StartDate and BirthDate are non-nullable and read Date.MinValue
        ''' when unset; TerminationDate and CorporateStartDate can be Nothing.
        ''' </summary>
        Public Property TerminationDate As Date?
        Public Property StartDate As Date
        Public Property CorporateStartDate As Date?
        Public Property BirthDate As Date
        ''' <summary>
        ''' EmployeePhoto holds raw bytes and can be Nothing.
        ''' </summary>
        Public Property EmployeePhoto As Byte()
        Public Property NationalityCode As String
        Public Property NationalityName As String
        Public Property NationalityNameAlternate As String
        ''' <summary>
        ''' Visual Basic names are case-insensitive, so a new member spelled TKNumber would clash
        ''' with TkNumber.
        ''' </summary>
        Public Property TkNumber As String
        Public Property TKNumber2 As String

    End Class

End Namespace
