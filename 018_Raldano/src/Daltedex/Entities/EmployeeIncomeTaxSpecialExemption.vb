' Records the amount of one income tax special exemption that applies to one employee, linking the
' employee to the exemption through ExemptionID.
Namespace Daltedex.Entities

    Public Class EmployeeIncomeTaxSpecialExemption

#Region "Columns"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property ExemptionID As Integer
        Public Property ExemptionAmount As Decimal
#End Region

#Region "Navigation Properties"
        Public Overridable Property Employee As Employee
        Public Overridable Property IncomeTaxSpecialExemption As IncomeTaxSpecialExemption
#End Region

    End Class

End Namespace
