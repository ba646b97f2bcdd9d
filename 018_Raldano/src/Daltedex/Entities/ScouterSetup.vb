' One settings row per cluster and property. DoubleSwipeInterval and TKMaximumHours are nullable,
' so a property may leave them unset, and ShowEmployeePicturesGenderCode links to a Gender.
Namespace Daltedex.Entities
Public Class ScouterSetup
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AdjustStartTimeToShiftStartTime As Boolean
    Public Property ShowEmployeePicturesGenderCode As String
    Public Property DoubleSwipeInterval As System.Nullable(Of Integer)
    Public Property TKMaximumHours As System.Nullable(Of Integer)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property Gender As Gender
End Class
End Namespace
