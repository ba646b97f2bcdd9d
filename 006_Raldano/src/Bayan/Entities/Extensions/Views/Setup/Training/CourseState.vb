' Holds a state code and two names as plain read-write strings without any checks.
Namespace Bayan.Entities.Extensions.Views.Setup.Training
Public Class CourseState

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property StateCode As String
    Public Property StateName As String
    Public Property StateNameAlternate As String

End Class
End Namespace
