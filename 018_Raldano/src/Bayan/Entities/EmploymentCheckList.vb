' Defines one checklist item of a property by CLCode, with a CLName and a CLNameAlternate.
Namespace Bayan.Entities
Public Class EmploymentCheckList
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property CLCode As Integer
    Public Property CLName As String
    Public Property CLNameAlternate As String

    ''' <summary>
    ''' The per-employee ticks that reference this item by CLCode; Integer here and Int32 in
    ''' EmployeeCheckList are the same type, so the keys match.
    ''' </summary>
    Public Overridable Property EmployeeCheckLists As ICollection(Of EmployeeCheckList) = New HashSet(Of EmployeeCheckList)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmploymentCheckListArrays As ICollection(Of EmploymentCheckListArray) = New HashSet(Of EmploymentCheckListArray)
    Public Overridable Property EventTypes As ICollection(Of EventType) = New HashSet(Of EventType)
End Class
End Namespace
