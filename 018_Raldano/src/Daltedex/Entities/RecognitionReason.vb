' Names a recognition reason per cluster and property by code and collects the employee
' recognitions that use it.
Namespace Daltedex.Entities
Public Class RecognitionReason
    ''' <summary>
    ''' The collection property has no initializer, so this assignment is what keeps it from being
    ''' Nothing on a new object.
    ''' </summary>
    Public Sub New()
        Me.EmployeeRecognitions = New HashSet(Of EmployeeRecognition)
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property RecognitionReasonCode As String
    Public Property RecognitionReasonName As String
    Public Property RecognitionReasonNameAlternate As String

    Public Overridable Property [Property] As [Property]
    Public Overridable Property EmployeeRecognitions As ICollection(Of EmployeeRecognition)
End Class
End Namespace
