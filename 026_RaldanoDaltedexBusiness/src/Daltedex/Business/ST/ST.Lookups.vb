Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.ST

    ''' <summary>
    ''' Single-row and list look-ups that the Daltedex reports call on the ST class itself (not
    ''' through IST).
    ''' </summary>
    Partial Public Class ST

#Region "Look-ups read by the reports"

        ''' <summary>
        ''' Returns the first bank matching all three codes, or Nothing when there is none.
        ''' </summary>
        Public Function GetBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankCode As String) As Bank
            Return Records(Of Bank)().FirstOrDefault(Function(B) B.ClusterCode = ClusterCode AndAlso B.PropertyCode = PropertyCode AndAlso B.BankCode = BankCode)
        End Function

        ''' <summary>
        ''' Branches are matched by the property and the branch code alone, without the bank code.
        ''' The result is Nothing when no branch matches.
        ''' </summary>
        Public Function GetBankBranch(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal BankBranchCode As String) As BankBranch
            Return Records(Of BankBranch)().FirstOrDefault(Function(B) B.ClusterCode = ClusterCode AndAlso B.PropertyCode = PropertyCode AndAlso B.BankBranchCode = BankBranchCode)
        End Function

        ''' <summary>
        ''' Movement types are looked up by numeric ID within the cluster, with no property code.
        ''' The result is Nothing when the ID is not found.
        ''' </summary>
        Public Function GetMovementType(ByVal ClusterCode As String, ByVal TypeID As Integer) As MovementType
            Return Records(Of MovementType)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.MovementTypeID = TypeID)
        End Function

        ''' <summary>
        ''' The property's HR setup row (Daltedex has no separate view type for it).
        ''' </summary>
        Public Function GetHRSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As HRSetup
            ' Passes straight to GetHRSetup and returns its result unchanged.
            Return GetHRSetup(ClusterCode, PropertyCode)
        End Function

        ''' <summary>
        ''' Returns Nothing when the code is not found on the property.
        ''' </summary>
        Public Function GetTerminationReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TerminationReasonCode As String) As TerminationReason
            Return Records(Of TerminationReason)().FirstOrDefault(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode AndAlso T.TerminationReasonCode = TerminationReasonCode)
        End Function

        ''' <summary>
        ''' The property's admin units that are no unit's parent.
        ''' </summary>
        Public Function GetLastLevelAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)
            ' Units is reused as both the outer and the inner query, so parent links are checked
            ' only within the same property.
            Dim Units = Records(Of AdminUnit)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode)
            ' For example, with units 1 (no parent), 2 (parent 1) and 3 (parent 1), units 2 and 3
            ' are returned. A unit listed as its own parent is never returned.
            Return Units.Where(Function(U) Not Units.Any(Function(C) C.ParentUnitID.HasValue AndAlso C.ParentUnitID.Value = U.UnitID))
        End Function

        ''' <summary>
        ''' This is a deferred, unordered query filtered by both codes.
        ''' </summary>
        Public Function GetLoanTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of LoanType)
            Return Records(Of LoanType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Returns Nothing when the code is not found on the property.
        ''' </summary>
        Public Function GetWarningType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningTypeCode As String) As WarningType
            Return Records(Of WarningType)().FirstOrDefault(Function(W) W.ClusterCode = ClusterCode AndAlso W.PropertyCode = PropertyCode AndAlso W.WarningTypeCode = WarningTypeCode)
        End Function

        ''' <summary>
        ''' Same lookup shape as GetWarningType, returning Nothing when no reason matches.
        ''' </summary>
        Public Function GetWarningReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningReasonCode As String) As WarningReason
            Return Records(Of WarningReason)().FirstOrDefault(Function(W) W.ClusterCode = ClusterCode AndAlso W.PropertyCode = PropertyCode AndAlso W.WarningReasonCode = WarningReasonCode)
        End Function

#End Region

    End Class

End Namespace
