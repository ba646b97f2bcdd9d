' Holds one request's own columns together with its linked records: the scalar fields identify the
' request, its type, its requester and its current state, and the Overridable properties expose
' the related employees, type, state and child collections. Every collection starts as an empty
' HashSet, so code can add to or enumerate a new request's children without a null check. The
' state is held twice, as the RequestStateCode string and the WFRequestState object, and nothing
' in this class keeps the two in step.
Namespace Bayan.Entities
Public Class WFRequest

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property RequestID As Long

    Public Property RequestTypeID As Integer

    Public Property RequestedByNumber As String

    Public Property RequestDate As Date

    Public Property RequestStateCode As String

    Public Property RequestDetails As String

    Public Property EmployeeNumber As String

    Public Property StateChangedByPropertyCode As String

    Public Property StateChangedByEmployeeNumber As String

    ''' <summary>
    ''' Nothing means no deadline is set, so callers must check HasValue before reading the date.
    ''' </summary>
    Public Property RequestApprovalDeadline As Date?

    ''' <summary>
    ''' The property is nullable but starts as False, so a new request reads False rather than
    ''' Nothing. It is Nothing only if code or a loaded row sets it that way.
    ''' </summary>
    Public Property WithdrawRequested As Boolean? = False

    ''' <summary>
    ''' HashSet uses the element type's equality, so adding the same instance twice stores it once.
    ''' </summary>
    Public Overridable Property CareerTerminations As ICollection(Of CareerTermination) = New HashSet(Of CareerTermination)

    ''' <summary>
    ''' Employee, Requester and ChangedBy are three separate Employee references. Nothing here ties
    ''' them to EmployeeNumber, RequestedByNumber or StateChangedByEmployeeNumber, so each reference
    ''' and its matching field must be set together.
    ''' </summary>
    Public Overridable Property Employee As Employee

    Public Overridable Property Requester As Employee

    Public Overridable Property EmployeeVacations As ICollection(Of EmployeeVacation) = New HashSet(Of EmployeeVacation)

    Public Overridable Property MonthlyPayrollAdvances As ICollection(Of MonthlyPayrollAdvance) = New HashSet(Of MonthlyPayrollAdvance)

    Public Overridable Property WFRequestType As WFRequestType

    Public Overridable Property WFRequestSignatures As ICollection(Of WFRequestSignature) = New HashSet(Of WFRequestSignature)

    Public Overridable Property WFRequestAttachments As ICollection(Of WFRequestAttachment) = New HashSet(Of WFRequestAttachment)

    Public Overridable Property EmployeeTickets As ICollection(Of EmployeeTicket) = New HashSet(Of EmployeeTicket)

    Public Overridable Property ChangedBy As Employee

    Public Overridable Property EmployeeMovements As ICollection(Of EmployeeMovement) = New HashSet(Of EmployeeMovement)

    Public Overridable Property WFRequestEvents As ICollection(Of WFRequestEvent) = New HashSet(Of WFRequestEvent)

    Public Overridable Property EmployeePrepayments As ICollection(Of EmployeePrepayment) = New HashSet(Of EmployeePrepayment)

    Public Overridable Property EmployeeWarnings As ICollection(Of EmployeeWarning) = New HashSet(Of EmployeeWarning)

    Public Overridable Property EmployeeRecognitions As ICollection(Of EmployeeRecognition) = New HashSet(Of EmployeeRecognition)

    Public Overridable Property EmployeeBanks As ICollection(Of EmployeeBank) = New HashSet(Of EmployeeBank)

    Public Overridable Property WFRequestState As WFRequestState

    Public Overridable Property Loans As ICollection(Of Loan) = New HashSet(Of Loan)

    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/PR/PR.NewPayrollMonthAndWorkFlowRequests.vb.
    Public Property LastOperProcessingDate As Nullable(Of Date)
End Class
End Namespace
