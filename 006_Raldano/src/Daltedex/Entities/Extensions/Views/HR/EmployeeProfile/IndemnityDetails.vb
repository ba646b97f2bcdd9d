' An employee's indemnity settings: eligibility, a start date that is not nullable and so reads as
' Date.MinValue when unset, and two further flags.
Imports Raldano.Core
Imports Raldano.Core.DataPortability

Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

#Region "Employee"

    Public Class IndemnityDetails

#Region "Declarations"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EligibleForIndemnity As Boolean
        Public Property IndemnityStartDate As Date
        Public Property CorporateStartDateAffectsIndemnitySlicesOnly As Boolean
        Public Property PreviousIndemnityNotPaid As Boolean

#End Region

    End Class

#End Region

End Namespace
