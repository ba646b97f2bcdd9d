' Holds an evaluation code and two name variants as plain read-write strings with no logic of
' their own.
Namespace Bayan.Entities.Extensions.Views.Setup.Training
Public Class OverallEvaluation
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property OverallEvaluationCode As String
    Public Property OverallEvaluationName As String
    Public Property OverallEvaluationNameAlternate As String
End Class
End Namespace
