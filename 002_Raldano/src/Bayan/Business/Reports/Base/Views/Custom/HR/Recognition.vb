' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/Recognition.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports.Views.Custom.HR
    Public Class Recognition

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String


        Public Property RecognitionDate As Date
        Public Property RecognitionReasonCode As String
        Public Property RecognitionReasonName As String
        Public Property RecognitionReasonNameAlternate As String


        ''' <summary>
        ''' This property is Integer?, so Nothing stands for no request ID and is distinct from 0.
        ''' The requested-by pair below names a property and employee separately from the row's own
        ''' ClusterCode, PropertyCode and EmployeeNumber.
        ''' </summary>
        Public Property WFRequestID As Integer?
        Public Property RequestByPropertyCode As String
        Public Property RequestedByEmployeeNumber As String

        Public Property RecognitionDescription As String

    End Class
End Namespace
