' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/Recognition.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR

    Public Class Recognition

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property RecognitionDate As Date
        Public Property RecognitionReasonCode As String
        Public Property RecognitionReasonName As String
        Public Property RecognitionReasonNameAlternate As String
        ''' <summary>
        ''' Nullable, so a recognition can exist without a workflow request ID; test for Nothing
        ''' before using it.
        ''' </summary>
        Public Property WFRequestID As Nullable(Of Integer)
        Public Property RequestByPropertyCode As String
        Public Property RequestedByEmployeeNumber As String
        Public Property RecognitionDescription As String


    End Class

End Namespace
