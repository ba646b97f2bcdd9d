' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/Employee.vb (the sibling line's report base), in the Bayan types.
Imports System.ComponentModel.DataAnnotations
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.General
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
''' <summary>
''' Flat report row that extends EmployeeBase with unit hierarchy, grade, occupation, currency,
''' employee type, state and salary columns, so a report can bind one object per employee without
''' further lookups. NewHire.Employee inherits this class and so gets every property here.
''' </summary>
Public Class Employee
	Inherits EmployeeBase

	''' <summary>
	''' Three fixed levels of the unit hierarchy are flattened into numbered column groups, each
	''' with code, name, alternate name and a nullable sort order, so any sort on a RecordOrder must
	''' allow Nothing.
	''' </summary>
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
	''' EmployeeUnitID is a plain Integer and reads 0 when unset, while ParentUnitID is nullable and
	''' reads Nothing.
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

	Public Property CurrencyCode As String
	Public Property CurrencyName As String
	Public Property CurrencyNameAlternate As String
	''' <summary>
	''' Currency display settings travel with each row, as a format string and an Integer digit
	''' count that reads 0 when unset.
	''' </summary>
	Public Property CurrencyFormat As String
	Public Property CurrencyDecimals As Integer

	Public Property EmployeeTypeCode As String
	Public Property EmployeeTypeName As String
	Public Property EmployeeTypeNameAlternate As String
	Public Property EmployeeStateCode As String
	Public Property EmployeeStateName As String
	Public Property EmployeeStateNameAlternate As String
	Public Property Archived As Boolean

	''' <summary>
	''' TerminationDate is nullable while StartDate is not, so an unset StartDate reads as
	''' Date.MinValue rather than Nothing.
	''' </summary>
	Public Property TerminationDate As Date?
	Public Property StartDate As Date
	Public Property StartBasicSalary As Decimal?
	Public Property CurrentBasicSalary As Decimal?
	''' <summary>
	''' The class does not tie the salary properties to CanViewSalaries; both salary values stay
	''' readable whatever this flag holds, so any gating has to happen where the row is consumed.
	''' </summary>
	Public Property CanViewSalaries As Boolean
End Class
End Namespace
