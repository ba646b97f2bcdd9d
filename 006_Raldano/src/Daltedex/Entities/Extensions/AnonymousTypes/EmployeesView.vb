Namespace Daltedex.Entities.Extensions.AnonymousTypes

    ''' <summary>
    ''' A flat row of one employee's data: names in several forms, type, state and occupation codes
    ''' with some of their display names, attendance flags, key dates, off days and a unit. It holds
    ''' no behaviour, so whatever fills it sets every value, and its first nine properties match
    ''' EmployeeShortView's nine in name, type and order.
    ''' </summary>
    Public Class EmployeesView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeShortName As String
        Public Property EmployeeStandardName As String
        Public Property EmployeeFullName As String
        Public Property EmployeeShortNameAlternate As String
        Public Property EmployeeStandardNameAlternate As String
        Public Property EmployeeFullNameAlternate As String
        ''' <summary>
        ''' The four name parts and their Alternate counterparts are separate strings, and nothing
        ''' here builds the Short, Standard or Full names from them, so each must be set on its own.
        ''' </summary>
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property EmployeeName1Alternate As String
        Public Property EmployeeName2Alternate As String
        Public Property EmployeeName3Alternate As String
        Public Property EmployeeName4Alternate As String
        Public Property EmployeeTypeCode As String
        Public Property EmployeeTypeName As String
        Public Property EmployeeStateCode As String
        Public Property EmployeeStateName As String
        Public Property EmployeeStateNameAlternate As String
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property DefaultShiftCode As String
        Public Property MaritalStateCode As String
        Public Property GenderCode As String
        Public Property GradeCode As String
        ''' <summary>
        ''' Nullable flags keep "not set" (Nothing) apart from an explicit False.
        ''' </summary>
        Public Property Archived As Boolean?
        Public Property AttendanceRecord As Boolean?
        Public Property ExcludeFromAttendanceSheet As Boolean?
        ''' <summary>
        ''' These two dates cannot be Nothing; an unassigned value reads as Date.MinValue.
        ''' TerminationDate alone may be Nothing.
        ''' </summary>
        Public Property StartDate As Date
        Public Property BirthDate As Date
        Public Property TerminationDate As Date?
        Public Property TKNumber As String
        Public Property TKNumber2 As String
        Public Property TKShortCode As String
        ''' <summary>
        ''' OffDay1 and OffDay2 may be Nothing, unlike the other integer-coded fields.
        ''' </summary>
        Public Property OffDay1 As Integer?
        Public Property OffDay2 As Integer?
        ''' <summary>
        ''' Held as text, unlike the nullable integers OffDay1 and OffDay2, so no numeric format or
        ''' range is checked here.
        ''' </summary>
        Public Property OffDaysPerMonth As String
        Public Property CommonCode As String
        ''' <summary>
        ''' UnitID may be Nothing while UnitName is a plain string, and nothing ties the two
        ''' together, so one can be set without the other.
        ''' </summary>
        Public Property UnitID As Integer?
        Public Property UnitName As String

    End Class
End Namespace
