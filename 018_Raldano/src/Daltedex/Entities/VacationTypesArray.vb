' Lists vacation type keys under a SessionID string, each row linked back to its VacationType.
Namespace Daltedex.Entities
Public Class VacationTypesArray
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property VacationTypeCode As String 

    Public Property SessionID As String 
    Public Overridable Property VacationType As VacationType
End Class
End Namespace
