' Holds one numbered mapping rule of a property that resolves to a DB account and a CR account,
' each with a TValues string. The rule matches on unit, employee type, grade, occupation or
' employee, each given either as a single value or as a SystemCollection ID.
Namespace Daltedex.Entities
Public Class BOTicketMapping
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer
    Public Property RuleNumber As Integer
    Public Property UnitID As Integer?
    Public Property UnitCollectionID As Integer?
    Public Property EmployeeTypeCode As String
    Public Property EmployeeTypeCollectionID As Integer?
    Public Property GradeCode As String
    Public Property GradeCollectionID As Integer?
    Public Property OccupationCode As String
    Public Property OccupationCollectionID As Integer?
    ''' <summary>
    ''' EmployeeNumber and EmployeeCollectionID let a rule match one employee or a group, the same
    ''' single-or-collection pattern used by the other criteria.
    ''' </summary>
    Public Property EmployeeNumber As String
    ''' <summary>
    ''' The account numbers are kept as strings beside the DBAccount and CRAccount BOAccount
    ''' references, so each string and its reference must be set to agree.
    ''' </summary>
    Public Property DBAccountNumber As String
    Public Property DBTValues As String
    Public Property CRAccountNumber As String
    Public Property CRTValues As String
    Public Property EmployeeCollectionID As Integer?
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property CRAccount As BOAccount
    Public Overridable Property DBAccount As BOAccount
    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As Raldano.Daltedex.Entities.Property
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property EmployeeCollection As SystemCollection
End Class
End Namespace
