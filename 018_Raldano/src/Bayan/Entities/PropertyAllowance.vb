' Holds one site allowance rule: which allowance it grants, the amount and whether it is a percent
' of basic, an optional StartDate/EndDate window, and optional criteria fields such as occupation,
' grade, employee type, gender, nationality, marital state, dependant data, school type, service
' years and admin unit. Most criteria are stored both as a code or id field and as a reference,
' and this class does not keep the two in step. Employees tied to the rule are listed in
' PropertyAllowanceExclusions, whose records repeat ClusterCode, PropertyCode and RuleNumber.
Imports System
Imports System.Collections
Imports System.Collections.Generic

Namespace Bayan.Entities


Public Class PropertyAllowance
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleNumber As Integer
    Public Property AllowanceCode As String
    Public Property OccupationCode As String
    Public Property GradeCode As String
    Public Property Foreigner As Boolean = False
    Public Property DependantTypeCode As String
    ''' <summary>
    ''' PercentOfBasic starts False and AllowanceAmount starts 0, so a new rule holds a zero amount
    ''' until both are set.
    ''' </summary>
    Public Property PercentOfBasic As Boolean = False
    Public Property AllowanceAmount As Decimal = 0D
    Public Property StartDate As Date?
    Public Property EndDate As Date?
    Public Property EmployeeTypeCode As String
    Public Property GenderCode As String
    Public Property MaxCount As Integer?
    Public Property MaxAge As Integer?
    Public Property DependantRelationCode As String
    Public Property ServiceYears As Integer?
    Public Property NationalityCode As String
    Public Property MaritalStateCode As String
    Public Property SchoolTypeCode As String
    Public Property UnitID As Integer?
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Allowance As Allowance
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property PropertyAllowanceExclusions As ICollection(Of PropertyAllowanceExclusion) = New HashSet(Of PropertyAllowanceExclusion)
    Public Overridable Property SchoolType As SchoolType
    Public Overridable Property [Property] As [Property]
    Public Overridable Property DependantRelation As DependantRelation
    Public Overridable Property Country As Country
    Public Overridable Property Gender As Gender
    Public Overridable Property MaritalState As MaritalState
    Public Overridable Property DependantType As DependantType


    ''' <summary>
    ''' The flat amount of this rule, read from AllowanceAmount.
    ''' </summary>
    Public ReadOnly Property Amount As Decimal
        Get
            ' Returns AllowanceAmount unchanged whatever PercentOfBasic holds, so the caller
            ' decides whether to treat it as a percent.
            Return AllowanceAmount
        End Get
    End Property
End Class


End Namespace
