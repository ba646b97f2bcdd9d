' Groups five property-level classes: deduction rules, display and mail preferences, mappings from
' significant allowance and deduction keys to codes, and weekend days. Each class holds cluster
' and property codes plus its own fields and references, and none of them computes anything.
Namespace Daltedex.Entities

''' <summary>
''' One numbered deduction rule for a property: a deduction code and amount with a PercentOfBasic
''' flag, plus optional fields for occupation, grade, employee type, gender, dependant type and
''' relation, count, age, service years, nationality, marital state, school type and unit.
''' </summary>
Public Class PropertyDeduction

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RuleNumber As Int32

    Public Property DeductionCode As String

    Public Property OccupationCode As String

    Public Property GradeCode As String

    Public Property Foreigner As Boolean = False

    Public Property DependantTypeCode As String

    Public Property PercentOfBasic As Boolean = False

    ''' <summary>
    ''' DeductionAmount starts at 0, and Foreigner and PercentOfBasic start False, so a new rule
    ''' carries no amount until set.
    ''' </summary>
    Public Property DeductionAmount As Decimal = 0

    ''' <summary>
    ''' Either date can be left as Nothing.
    ''' </summary>
    Public Property StartDate As Date?

    Public Property EndDate As Date?

    Public Property EmployeeTypeCode As String

    Public Property GenderCode As String

    ''' <summary>
    ''' MaxCount, MaxAge, ServiceYears and UnitID are nullable Int32 values that are Nothing when
    ''' not given, and the code fields stay Nothing when not given.
    ''' </summary>
    Public Property MaxCount As Int32?

    Public Property MaxAge As Int32?

    Public Property DependantRelationCode As String

    Public Property ServiceYears As Int32?

    Public Property NationalityCode As String

    Public Property MaritalStateCode As String

    Public Property SchoolTypeCode As String

    Public Property UnitID As Int32?


    Public Overridable Property AdminUnit As AdminUnit

    Public Overridable Property Deduction As Deduction

    Public Overridable Property EmployeeType As EmployeeType

    Public Overridable Property Grade As Grade

    Public Overridable Property Occupation As Occupation

    Public Overridable Property SchoolType As SchoolType


    Public Overridable Property [Property] As [Property]

    Public Overridable Property DependantRelation As DependantRelation
    Public Overridable Property Country As Country
    Public Overridable Property Gender As Gender

    Public Overridable Property MaritalState As MaritalState
    Public Overridable Property DependantType As DependantType

End Class


''' <summary>
''' A property's display preferences: default and alternate languages, whether alternate names are
''' used, mail profile and account, admin unit level bounds, page size and calendar type.
''' </summary>
Public Class PropertyPreference

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property DefaultLanguageCode As String

    Public Property UseAlternateNames As Boolean = False

    Public Property AlternateLanguageCode As String

    Public Property MailProfileName As String

    Public Property MailAccountName As String

    ''' <summary>
    ''' The minimum starts at 2 and the maximum at 3, so a new preference spans levels 2 through 3.
    ''' </summary>
    Public Property MinimumAdminUnitLevel As Int32 = 2

    Public Property MaximumAdminUnitLevel As Int32 = 3

    ''' <summary>
    ''' A new preference starts with a page size of 10 and calendar type ID 1.
    ''' </summary>
    Public Property DefaultPageSize As Int32 = 10

    Public Property DisplayCalendarTypeID As Int32 = 1


    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' Two SystemLanguage references, one for each of the alternate and default language codes.
    ''' </summary>
    Public Overridable Property AlternateLanguage As SystemLanguage
    Public Overridable Property DefaultLanguage As SystemLanguage

    Public Overridable Property CalendarType As CalendarType

End Class


''' <summary>
''' Maps a property's allowance key to an allowance code, linking both the allowance and the
''' significant allowance entry.
''' </summary>
Public Class PropertySignificantAllowance

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property AllowanceKey As String

    Public Property AllowanceCode As String

    Public Overridable Property Allowance As Allowance

    Public Overridable Property SignificantAllowance As SignificantAllowance

End Class


''' <summary>
''' Maps a property's deduction key to a deduction code, linking both the deduction and the
''' significant deduction entry.
''' </summary>
Public Class PropertySignificantDeduction

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property DeductionKey As String

    Public Property DeductionCode As String

    Public Overridable Property Deduction As Deduction

    Public Overridable Property SignificantDeduction As SignificantDeduction

End Class


''' <summary>
''' Holds one weekend day of a property as an Int32, so several weekend days need several rows.
''' </summary>
Public Class PropertyWeekendDay

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property WeekendDay As Int32

    Public Overridable Property [Property] As [Property]

End Class

End Namespace
