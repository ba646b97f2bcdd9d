' Holds a due-salary mapping rule with the same cluster, property, rule and employee-filter
' columns as the deduction mapping. It has no deduction and a single debit account, given by
' DBAccountNumber and DBTValues. Each filter can be a code or a collection ID, and the reference
' properties below mirror those columns.
Namespace Bayan.Entities
Public Class BODueSalaryMapping
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer
    Public Property RuleNumber As Integer
    Public Property UnitID As Nullable(Of Integer)
    Public Property UnitCollectionID As Nullable(Of Integer)
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeCollectionID As Nullable(Of Integer)
    Public Property GradeCode As String
    Public Property GradeCollectionID As Nullable(Of Integer)
    Public Property OccupationCode As String
    Public Property OccupationCollectionID As Nullable(Of Integer)
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' Only a debit side is kept here; unlike the deduction and indemnity mappings, there is no
    ''' credit account column.
    ''' </summary>
    Public Property DBAccountNumber As String
    Public Property DBTValues As String
    Public Property EmployeeCollectionID As Nullable(Of Integer)

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property DBAccount As BOAccount
    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' Five SystemCollection references, matching the five collection ID columns above.
    ''' </summary>
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property EmployeeCollection As SystemCollection
End Class
End Namespace
