' Holds one numbered rule of a request category. The Requester-prefixed fields describe one
' employee side by property, unit, role, occupation, grade and designation, and the unprefixed
' fields describe the other side by property, unit, occupation, employee type and grade. Several
' criteria on the unprefixed side can also be given as a SystemCollection ID. RequestTypeID can
' narrow the rule to one type within the category.
Namespace Bayan.Entities
Public Class WFRequesterRule
    Public Property ClusterCode As String
    Public Property RequestCatCode As String
    Public Property RuleNumber As Integer
    Public Property RequesterPropertyCode As String
    Public Property RequesterUnitID As Nullable(Of Integer)
    Public Property RequesterRoleID As Nullable(Of Integer)
    Public Property PropertyCode As String
    Public Property UnitID As Nullable(Of Integer)
    Public Property OccupationCode As String
    Public Property EmployeeTypeCode As String
    ''' <summary>
    ''' Recursive is nullable but starts as False, so a new rule reads False rather than Nothing.
    ''' LimitToDomain has no initialiser, so it starts as Nothing.
    ''' </summary>
    Public Property Recursive As Nullable(Of Boolean) = False
    ''' <summary>
    ''' RequestTypeID is nullable, so a rule can leave the type unset and carry only RequestCatCode.
    ''' </summary>
    Public Property RequestTypeID As Nullable(Of Integer)
    Public Property RequesterOccupationCode As String
    Public Property UnitCollectionID As Nullable(Of Integer)
    Public Property OccupationCollectionID As Nullable(Of Integer)
    Public Property EmployeeTypeCollectionID As Nullable(Of Integer)
    Public Property RequesterGradeCode As String
    Public Property GradeCode As String
    Public Property GradeCollectionID As Nullable(Of Integer)
    Public Property LimitToDomain As Nullable(Of Boolean)
    Public Property RequesterDesignationID As Nullable(Of Integer)

    Public Overridable Property RequesterAdminUnit As AdminUnit
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Cluster As Cluster
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' The paired references (two [Property], two AdminUnit, two Grade and two Occupation) split
    ''' the Requester side from the other side, mirroring the prefixed and plain fields.
    ''' </summary>
    Public Overridable Property RequesterProperty As [Property]
    Public Overridable Property Grade As Grade
    Public Overridable Property RequesterGrade As Grade
    Public Overridable Property RequesterOccupation As Occupation
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property WFRequestType As WFRequestType
    Public Overridable Property Designation As Designation
    Public Overridable Property WFRequestCategory As WFRequestCategory
    Public Overridable Property Role As Role
End Class
End Namespace
