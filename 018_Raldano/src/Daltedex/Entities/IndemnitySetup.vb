Namespace Daltedex.Entities

    ''' <summary>
    ''' Holds one property's indemnity settings: a UseIndemnity switch, optional minimum service
    ''' years and maximum payment months, and flags that shape indemnity slices. Every flag is False
    ''' on a new instance.
    ''' </summary>
    Public Class IndemnitySetup
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property UseIndemnity As Boolean = False
        Public Property MinimumServiceYears As Decimal?
        Public Property MaximumPaymentInMonths As Integer?
        ''' <summary>
        ''' Starts at 30 on a new instance, while the two nullable limits above start as Nothing.
        ''' </summary>
        Public Property IndemnityMonthDays As Decimal = 30
        Public Property IndemnityStartDateAffectsIndemnitySlicesOnly As Boolean = False
        Public Property UseLastIndemnitySliceVoluntaryTerminationFactor As Boolean = False

        Public Property UnpaidDaysSubtractedFromIndemnitySlices As Boolean = False
        Public Property PreviousIndemnityNotPaid As Boolean = False
        Public Property IndemnityMonthDaysByEmployeePayrollDays As Boolean = False

        Public Overridable Property [Property] As [Property]
    End Class


End Namespace
