' Holds one rule that maps to a DB and a CR account for a property. Each of six criteria
' (allowance, unit, employee type, grade, occupation, employee) has a single-key field and a
' nullable collection ID, each with its own navigation; all six collection navigations point to
' SystemCollection. RuleID and RuleNumber are separate integers.
Namespace Bayan.Entities
Public Class BOAllowanceMapping
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer
    Public Property RuleNumber As Integer
    Public Property AllowanceCode As String
    ''' <summary>
    ''' Collection IDs are Integer? and Nothing when unset, as the string keys are; UnitID is
    ''' nullable here though AdminUnit.UnitID is not.
    ''' </summary>
    Public Property AllowanceCollectionID As Integer?
    Public Property UnitID As Integer?
    Public Property UnitCollectionID As Integer?
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeCollectionID As Integer?
    Public Property GradeCode As String
    Public Property GradeCollectionID As Integer?
    Public Property OccupationCode As String
    Public Property OccupationCollectionID As Integer?
    Public Property EmployeeNumber As String
    Public Property DBAccountNumber As String
    ''' <summary>
    ''' DBTValues and CRTValues are plain strings stored next to each account number; nothing in
    ''' this class parses them.
    ''' </summary>
    Public Property DBTValues As String
    Public Property CRAccountNumber As String
    Public Property CRTValues As String
    Public Property EmployeeCollectionID As Integer?


    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Allowance As Allowance
    Public Overridable Property CRAccount As BOAccount
    Public Overridable Property DBAccount As BOAccount
    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As [Property]
    Public Overridable Property AllowanceCollection As SystemCollection
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property EmployeeCollection As SystemCollection
End Class
End Namespace
