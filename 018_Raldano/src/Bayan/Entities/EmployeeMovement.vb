' Records one employment movement for an employee, with its date, reason, reference, optional
' attached document, posting flag and pay month. Child records hang off it through navigation
' properties: allowance changes and detail rows as collections, and single records for bonus
' eligibility, overtime eligibility, grade, occupation, unit, ticket entitlement and other
' changes. The related Employee, MovementReason, WFRequest and PayrollMonth are also navigation
' properties, kept beside the scalar columns EmployeeNumber, MovementReasonCode, WFRequestID and
' PayMonth.
Namespace Bayan.Entities

    Public Class EmployeeMovement

#Region "Columns"
        Public Property ClusterCode As String
        Public Property MovementID As Integer
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property MovementDate As Date
        Public Property MovementReasonCode As String
        Public Property ReferenceNumber As String
        ''' <summary>
        ''' Raw bytes of the attached document, with its type stored separately as free text in
        ''' MovementDocumentType.
        ''' </summary>
        Public Property MovementDocument As Byte()
        Public Property MovementDocumentType As String
        ''' <summary>
        ''' A new movement starts unposted unless the caller sets this flag.
        ''' </summary>
        Public Property Posted As Boolean = False
        Public Property PayMonth As String
        ''' <summary>
        ''' Nullable, so a movement need not be tied to a workflow request.
        ''' </summary>
        Public Property WFRequestID As Nullable(Of Long)
#End Region

#Region "Navigation Properties"
        ''' <summary>
        ''' The collections start as empty HashSets, so a new movement can add child rows without a
        ''' null check. A HashSet also drops an item that is already present.
        ''' </summary>
        Public Overridable Property EmployeeMovementAllowances As ICollection(Of EmployeeMovementAllowance) = New HashSet(Of EmployeeMovementAllowance)
        Public Overridable Property EmployeeMovementBonusEligibility As EmployeeMovementBonusEligibility
        Public Overridable Property EmployeeMovementContractMaritalState As EmployeeMovementContractMaritalState
        Public Overridable Property EmployeeMovementDependantTicketEntitlements As ICollection(Of EmployeeMovementDependantTicketEntitlement) = New HashSet(Of EmployeeMovementDependantTicketEntitlement)
        Public Overridable Property EmployeeMovementIncreas As EmployeeMovementIncreas
        Public Overridable Property EmployeeMovementOvertimeEligibility As EmployeeMovementOvertimeEligibility
        Public Overridable Property Employee As Employee
        Public Overridable Property MovementReason As MovementReason
        Public Overridable Property WFRequest As WFRequest
        Public Overridable Property EmployeeMovementServiceCharge As EmployeeMovementServiceCharge
        Public Overridable Property EmployeeMovementTicketEntitlement As EmployeeMovementTicketEntitlement
        ''' <summary>
        ''' The navigation object is separate from the PayMonth string and is not filled in by this
        ''' class.
        ''' </summary>
        Public Overridable Property PayrollMonth As PayrollMonth
        Public Overridable Property EmployeeMovementDetails As ICollection(Of EmployeeMovementDetail) = New HashSet(Of EmployeeMovementDetail)
        Public Overridable Property EmployeeMovementEmployeeType As EmployeeMovementEmployeeType
        Public Overridable Property EmployeeMovementGrade As EmployeeMovementGrade
        Public Overridable Property EmployeeMovementOccupation As EmployeeMovementOccupation
        Public Overridable Property EmployeeMovementUnit As EmployeeMovementUnit
#End Region

        ''' <summary>
        ''' The date the movement takes effect, read from MovementDate.
        ''' </summary>
        Public ReadOnly Property StartDate As Date
            Get
                ' There is no setter, so the start date can only be changed through MovementDate.
                ' This gives the movement the same StartDate name that its allowance and bonus
                ' eligibility rows carry as stored columns.
                Return MovementDate
            End Get
        End Property
        ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.OvertimeSheetViews.vb.
    Public Property IsPassed As Boolean
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.OvertimeSheetViews.vb.
    Public Property ToEmployeeMovementServiceCharge As String
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.OvertimeSheetViews.vb.
    Public Property EmployeeMovementOperation As Integer
    ' Read or written by no Bayan file (the Daltedex line's 003_Raldano/src/Daltedex/Business/PR/PR.VacationReconciliationCosts.vb reads its own member of this name).
    Public Property EmployeeID As Nullable(Of Integer)
End Class

End Namespace
