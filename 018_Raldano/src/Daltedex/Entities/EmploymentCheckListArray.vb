' Holds one checklist code together with a SessionID, the cluster and property codes, and the
' EmploymentCheckList it refers to.
Namespace Daltedex.Entities
Public Class EmploymentCheckListArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    ''' <summary>
    ''' Unlike the string codes in the sibling array entities, this code is an Integer.
    ''' </summary>
    Public Property CLCode As Integer
    Public Property SessionID As String
    Public Overridable Property EmploymentCheckList As EmploymentCheckList
End Class
End Namespace
