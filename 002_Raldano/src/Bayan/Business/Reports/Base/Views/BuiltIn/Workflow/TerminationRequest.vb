' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Workflow/TerminationRequest.vb (the sibling line's report base), in the Bayan types.
Option Strict On
Option Explicit On
Option Infer On

Namespace Bayan.Business.Reports.Views.BuiltIn.Workflow

    ''' <summary>
    ''' Represents the main information in the termination workflow request
    ''' </summary>
    ''' <remarks>
    ''' This class is mainly used in the report connections, in other words, this class
    ''' represents the dataset that will be connected later with the report
    ''' </remarks>
    Public Class TerminationRequest
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RequestID As Integer
        Public Property EmployeeNumber As String
        Public Property RequestDate As DateTime
        ''' <summary>
        ''' Unlike RequestDate, the termination and inform dates are nullable, so the report has to
        ''' allow them to be empty.
        ''' </summary>
        Public Property TerminationDate As DateTime?
        Public Property InformDate As DateTime?
        Public Property Description As String
        Public Property TerminationReasonCode As String
        Public Property TerminationReasonName As String
        Public Property TerminationReasonNameAlternate As String
        ''' <summary>
        ''' These flags have no empty state; a flag that is never set prints as False.
        ''' </summary>
        Public Property EligibleForRehiring As Boolean
        Public Property Voluntary As Boolean
        Public Property InternalRelocation As Boolean
        Public Property ExternalRelocation As Boolean
    End Class

End Namespace
