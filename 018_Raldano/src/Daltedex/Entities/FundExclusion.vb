' Links one Fund to one Employee through FundCode and EmployeeNumber under a cluster and property;
' these rows fill Fund.FundExclusions.
Namespace Daltedex.Entities
    Public Class FundExclusion

#Region "Properties"

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property FundCode As String

        Public Property EmployeeNumber As String

#End Region

#Region "Navigation Properties"

        Public Overridable Property Employee As Employee

        Public Overridable Property Fund As Fund

#End Region

    End Class
End Namespace
