' An overall evaluation code with its names, kept per cluster and property.
Namespace Daltedex.Entities
Public Class TROverallEvaluation
    ''' <summary>
    ''' The constructor gives TREmployeeCourses an empty HashSet, so the employee course rows graded
    ''' with this code can be added at once.
    ''' </summary>
    Public Sub New()
        Me.TREmployeeCourses = New HashSet(Of TREmployeeCours)
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OverallEvaluationCode As String
    Public Property OverallEvaluationName As String
    Public Property OverallEvaluationNameAlternate As String

    Public Overridable Property TREmployeeCourses As ICollection(Of TREmployeeCours)
    Public Overridable Property [Property] As [Property]
End Class
End Namespace
