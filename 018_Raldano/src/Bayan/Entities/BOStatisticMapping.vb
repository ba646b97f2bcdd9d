' Holds a statistic mapping rule for a cluster and property, keyed by RuleID and carrying a
' voucher type code. It uses the same employee filters as the other mappings, each by code or
' collection ID, and one account with its T-values. Unlike the deduction and due-salary mappings,
' it links to a voucher type through BOVouchType.
Namespace Bayan.Entities
Public Class BOStatisticMapping

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RuleID As Integer
    ''' <summary>
    ''' VouchTypeCode is the column behind the BOVouchType reference near the end of the class.
    ''' </summary>
    Public Property VouchTypeCode As String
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
    ''' A single account rather than a debit/credit pair; the BOAccount reference below goes with
    ''' it.
    ''' </summary>
    Public Property AccountNumber As String
    Public Property TValues As String
    Public Property EmployeeCollectionID As Nullable(Of Integer)
    ''' <summary>
    ''' References for the columns above; the five SystemCollection entries match the five
    ''' collection ID columns.
    ''' </summary>
    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property BOAccount As BOAccount
    Public Overridable Property Employee As Employee
    Public Overridable Property EmployeeType As EmployeeType
    Public Overridable Property Grade As Grade
    Public Overridable Property Occupation As Occupation
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeTypeCollection As SystemCollection
    Public Overridable Property GradeCollection As SystemCollection
    Public Overridable Property OccupationCollection As SystemCollection
    Public Overridable Property UnitCollection As SystemCollection
    Public Overridable Property BOVouchType As BOVouchType
    Public Overridable Property EmployeeCollection As SystemCollection

End Class
End Namespace
