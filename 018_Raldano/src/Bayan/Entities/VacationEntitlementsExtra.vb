' Describes an extra vacation entitlement rule per vacation type and RuleNumber. It gives
' EntitlementDays for an employee type, grade, level and starting service year. Employee type and
' grade can each be given as a code or as a SystemCollection ID, while level has only a code.
Namespace Bayan.Entities
Public Class VacationEntitlementsExtra
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property VacationTypeCode As String

    Public Property RuleNumber As Integer

    Public Property EntitlementDays As Decimal

    Public Property EmployeeTypeCode As String

    Public Property EmployeeTypeCollectionID As Nullable(Of Integer)

    Public Property GradeCode As String

    Public Property GradeCollectionID As Nullable(Of Integer)

    Public Property LevelCode As String

    ''' <summary>
    ''' ServiceYears is not nullable, so an unset value reads 0. FromYear returns it unchanged: for
    ''' ServiceYears = 5, FromYear is 5. FromYear can only change through ServiceYears, while ToYear
    ''' is stored on its own and nothing here ties it to FromYear.
    ''' </summary>
    Public Property ServiceYears As Integer

    Public Property ServiceYearsTypeID As Integer

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property GradeLevel As GradeLevel

    Public Overridable Property Grade As Grade

    Public Overridable Property EmployeeTypeCollection As SystemCollection

    Public Overridable Property GradeCollection As SystemCollection

    Public Overridable Property VacationType As VacationType

    Public Overridable Property ServiceYearsType As ServiceYearsType
    ''' <summary>
    ''' The first service year of the extra entitlement (its ServiceYears).
    ''' </summary>
    Public ReadOnly Property FromYear As Integer
        Get
            Return ServiceYears
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationEntitlementCalculation.vb.
    Public Property ToYear As Nullable(Of Integer)
End Class
End Namespace
