Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class SummarizedMainDetails
    Public Sub New()
    End Sub

    ''' <summary>
    ''' The employee's names and dates with its unit, occupation, employee type and grade, named
    ''' from the employee's loaded unit-occupation, employee type and occupation-grade links. The
    ''' level 1 and 2 units stay unset.
    ''' </summary>
    Public Sub New(Employee As Entities.Employee)
        EmployeeBasicDetails = New BasicDetails(Employee)
        StartDate = Employee.StartDate
        TerminationDate = Employee.TerminationDate
        If Employee.UnitID.HasValue Then UnitID = Employee.UnitID.Value
        OccupationCode = Employee.OccupationCode
        EmployeeTypeCode = Employee.EmployeeTypeCode
        GradeCode = Employee.GradeCode
        If Employee.UnitOccupation IsNot Nothing Then
            If Employee.UnitOccupation.AdminUnit IsNot Nothing Then
                UnitName = Employee.UnitOccupation.AdminUnit.UnitName
                UnitNameAlternate = Employee.UnitOccupation.AdminUnit.UnitNameAlternate
            End If
            If Employee.UnitOccupation.Occupation IsNot Nothing Then
                OccupationName = Employee.UnitOccupation.Occupation.OccupationName
                OccupationNameAlternate = Employee.UnitOccupation.Occupation.OccupationNameAlternate
            End If
        End If
        If Employee.EmployeeType IsNot Nothing Then
            EmployeeTypeName = Employee.EmployeeType.EmployeeTypeName
            EmployeeTypeNameAlternate = Employee.EmployeeType.EmployeeTypeNameAlternate
        End If
        If Employee.OccupationGrade IsNot Nothing AndAlso Employee.OccupationGrade.Grade IsNot Nothing Then
            GradeName = Employee.OccupationGrade.Grade.GradeName
            GradeNameAlternate = Employee.OccupationGrade.Grade.GradeNameAlternate
        End If
    End Sub

    ''' <summary>
    ''' Created with each instance, so it is not Nothing unless replaced, and callers can set its
    ''' fields without creating it first.
    ''' </summary>
    Public Property EmployeeBasicDetails As BasicDetails = New BasicDetails
    Public Property StartDate As DateTime
    ''' <summary>
    ''' May be Nothing, while StartDate cannot be and reads DateTime.MinValue if never set.
    ''' </summary>
    Public Property TerminationDate As Nullable(Of DateTime)
    Public Property UnitID As Integer
    Public Property UnitName As String
    Public Property UnitNameAlternate As String
    Public Property OccupationCode As String
    Public Property OccupationName As String
    Public Property OccupationNameAlternate As String
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeName As String
    Public Property EmployeeTypeNameAlternate As String
    Public Property GradeCode As String
    Public Property GradeName As String
    Public Property GradeNameAlternate As String
    ''' <summary>
    ''' Level IDs may be Nothing, unlike UnitID, which reads 0 when unset.
    ''' </summary>
    Public Property Level1UnitID As Nullable(Of Integer)
    Public Property Level1UnitName As String
    Public Property Level1UnitNameAlternate As String
    Public Property Level2UnitID As Nullable(Of Integer)
    Public Property Level2UnitName As String
    Public Property Level2UnitNameAlternate As String
    Public Property Country1Desc As String
    Public Property Country2Desc As String
    Public Property IqamaNationalityDesc As String
    Public Property IqamaProfessionDesc As String
    ''' <summary>
    ''' Set by the headcount voucher view (PR.UpdateVoucherDetails): whether the employee joined in the voucher's month,
    ''' and the month's net cost of the employee to the company, whose sign picks the line's side.
    ''' </summary>
    Public Property IsNewJoiner As Boolean
    Public Property NetCostToCompany As Decimal
    ''' <summary>
    ''' The employee number of the basic details.
    ''' </summary>
    Public Property EmployeeNumber As String
        Get
            Return EmployeeBasicDetails.EmployeeNumber
        End Get
        Set(value As String)
            EmployeeBasicDetails.EmployeeNumber = value
        End Set
    End Property
    ''' <summary>
    ''' The employee's basic details under the name the attendance monitor sets them by.
    ''' </summary>
    Public Property BasicDetails As BasicDetails
        Get
            Return EmployeeBasicDetails
        End Get
        Set(value As BasicDetails)
            EmployeeBasicDetails = value
        End Set
    End Property
End Class
End Namespace
