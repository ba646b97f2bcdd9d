' Records one employee's meal at a given time; Successful starts as False on a new instance but
' can still be set to Nothing.
Imports System

Namespace Daltedex.Entities
Partial Public Class TKEmployeeMeal
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property MealTime As Date
    Public Property Successful As Nullable(Of Boolean) = False

    Public Overridable Property Employee As Employee

End Class
End Namespace
