' Describes one entitlement rule: how many days a vacation type grants on a property from a given
' count of service years, alongside employee type, grade and level codes and optional collection
' IDs. FromYear is a read-only view of ServiceYears, while ToYear is set separately and may be
' Nothing.
Namespace Bayan.Entities
Public Class VacationEntitlement
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property VacationTypeCode As String

    Public Property RuleNumber As Integer

    Public Property ServiceYears As Integer

    ''' <summary>
    ''' Decimal, so fractional amounts such as 2.5 days are kept exactly.
    ''' </summary>
    Public Property EntitlementDays As Decimal

    Public Property EmployeeTypeCode As String

    Public Property GradeCode As String

    Public Property LevelCode As String

    ''' <summary>
    ''' Either collection ID may be Nothing, in which case no collection is stored for that rule.
    ''' </summary>
    Public Property EmployeeTypeCollectionID As Nullable(Of Integer)

    Public Property GradeCollectionID As Nullable(Of Integer)

    Public Property ServiceYearsTypeID As Integer

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property Grade As Grade

    Public Overridable Property VacationType As VacationType

    Public Overridable Property GradeLevel As GradeLevel

    Public Overridable Property EmployeeTypeCollection As SystemCollection

    Public Overridable Property GradeCollection As SystemCollection

    Public Overridable Property ServiceYearsType As ServiceYearsType
    ''' <summary>
    ''' The first service year of the entitlement (its ServiceYears).
    ''' </summary>
    Public ReadOnly Property FromYear As Integer
        Get
            ' With no setter, FromYear cannot drift from ServiceYears; setting ServiceYears to 5
            ' makes FromYear 5.
            Return ServiceYears
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.VacationEntitlementCalculation.vb.
    Public Property ToYear As Nullable(Of Integer)
End Class
End Namespace
