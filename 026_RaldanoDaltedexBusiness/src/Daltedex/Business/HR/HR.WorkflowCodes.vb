Namespace Daltedex.Business.HR

    ' The workflow codes that HR.20 (PostNewVacationRequest's request update) names and no file holds,
    ' written from that use: the request's state code (WFRequest.RequestStateCode; "A" is the approved
    ' state, as HR reads it elsewhere), the state the posted request changes from, and the event type
    ' of the review event that ST's PopulateWFRequestEventAndEmployeeNotifications records.

    ''' <summary>Request state codes (WFRequest.RequestStateCode).</summary>
    Public NotInheritable Class WFRequestStateCode
        Public Const Approved As String = "A"
    End Class

    ''' <summary>The state a request is in once it has been posted for review.</summary>
    Public NotInheritable Class WFRequestEventCode
        Public Const Posted As String = "P"
    End Class

    ''' <summary>Event types (WFRequestEvent.EventTypeID) of the timekeeping transactions.</summary>
    Public Enum TKTransactionTypeCode As Integer
        WFRequestReview = 1
    End Enum

End Namespace
