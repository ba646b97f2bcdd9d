Namespace Daltedex.Entities

    ''' <summary>
    ''' Holds one numbered indemnity rule for a property: service years, indemnity and accrual days
    ''' per year, a foreigner flag and an occupation code, with lazy-loadable links to Occupation
    ''' and Property.
    ''' </summary>
    Public Class IndemnityRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RuleNumber As Integer

        Public Property ServiceYears As Decimal

        Public Property IndemnityDaysPerYear As Integer

        ''' <summary>
        ''' Nullable, so Nothing means no factor is stored, which differs from zero.
        ''' </summary>
        Public Property VoluntaryTerminationFactor As Decimal?
        Public Property Foreigner As Boolean = False
        Public Property OccupationCode As String
        Public Property IndemnityAccrualDaysPerYear As Integer

#Region "Navigation Properties"
        Public Overridable Property Occupation As Occupation
        Public Overridable Property [Property] As [Property]
#End Region
    End Class

End Namespace
