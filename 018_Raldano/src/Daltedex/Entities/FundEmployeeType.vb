' Links one Fund to one EmployeeType through FundCode and EmployeeTypeCode under a cluster and
' property; these rows fill Fund.FundEmployeeTypes.
Namespace Daltedex.Entities
    Public Class FundEmployeeType

#Region "Properties"

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property FundCode As String

        Public Property EmployeeTypeCode As String

#End Region

#Region "Navigation Properties"

        Public Overridable Property EmployeeType As EmployeeType

        Public Overridable Property Fund As Fund

#End Region

    End Class
End Namespace
