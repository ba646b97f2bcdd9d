' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/EmployeeView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' This is the shared row for most employee reports. It adds name, admin unit, occupation, three
''' flattened unit levels, salary and attendance flags to the cluster, property and employee number
''' from EmployeeBaseView, and the payroll, subtractive-hours and social security views all inherit
''' it.
''' </summary>
Public Class EmployeeView
    Inherits EmployeeBaseView
    Public Property EmployeeName As String
    Public Property EmployeeNameAlternate As String
    Public Property UnitID As Integer
    Public Property UnitCode As String
    Public Property UnitName As String
    ''' <summary>
    ''' RecordOrder and ParentUnitID are nullable, so a unit with no order or no parent keeps
    ''' Nothing rather than zero.
    ''' </summary>
    Public Property RecordOrder As Nullable(Of Integer)
    Public Property ParentUnitID As Nullable(Of Integer)


    Public Property GradeCode As String
    Public Property OccupationCode As String
    Public Property OccupationName As String

    ''' <summary>
    ''' The Level1 to Level3 code, name and order triples flatten the admin-unit hierarchy into
    ''' columns, mirroring the LevelN fields of Level2AdminUnitView and Level3AdminUnitView.
    ''' </summary>
    Public Property Level1UnitCode As String
    Public Property Level1UnitName As String
    Public Property Level1RecordOrder As Nullable(Of Integer)

    Public Property Level2UnitCode As String
    Public Property Level2UnitName As String
    Public Property Level2RecordOrder As Nullable(Of Integer)

    Public Property Level3UnitCode As String
    Public Property Level3UnitName As String
    Public Property Level3RecordOrder As Nullable(Of Integer)

    Public Property CurrencyCode As String


    Public Property EmployeeTypeCode As String
    Public Property AttendanceRecord As Boolean
    Public Property ExcludeFromAttendanceSheet As Boolean
    Public Property Archived As Boolean
    Public Property TerminationDate As Nullable(Of DateTime)

    Public Property EmployeeStateCode As String
    Public Property DefaultShiftCode As String

    Public Property StartDate As DateTime
    ''' <summary>
    ''' Both salary figures are nullable, so a missing salary stays Nothing and is kept apart from a
    ''' real zero.
    ''' </summary>
    Public Property StartBasicSalary As Nullable(Of Decimal)

    Public Property CurrentBasicSalary As Nullable(Of Decimal)

    Public Property CanViewSalaries As Boolean


End Class
End Namespace
