Namespace Daltedex.Entities.Extensions.WFRequests

    ''' <summary>
    ''' The request state codes (WFRequestState.RequestStateCode) that the workflow code sets on a
    ''' request: "A" approved, as the HR movement checks read it.
    ''' </summary>
    Public NotInheritable Class WFRequestStateCode
        Public Const Approved As String = "A"
    End Class

    ''' <summary>
    ''' The state a request is in after an event (WFRequestEvent.FromStateCode/ToStateCode): "P"
    ''' posted.
    ''' </summary>
    Public NotInheritable Class WFRequestEventCode
        Public Const Posted As String = "P"
    End Class

    ''' <summary>
    ''' The event types (WFRequestEventType.EventTypeID) that the workflow code records, numbered as
    ''' the Bayan line's WFEventsTypes: a reviewed request is an approval (2).
    ''' </summary>
    Public Enum TKTransactionTypeCode As Integer
        WFRequestReview = 2
    End Enum

End Namespace
