' Describes one loan type under a cluster and property, linked to a deduction by DeductionCode,
' and lists the loans and payroll setups that refer to it.
Namespace Daltedex.Entities
Public Class LoanType

#Region "Constructor"
    ''' <summary>
    ''' Sets both collections to empty HashSets here instead of with inline initializers, so a new
    ''' instance never returns Nothing for them.
    ''' </summary>
    Public Sub New()
        Loans = New HashSet(Of Loan)
        PayrollSetups = New HashSet(Of PayrollSetup)
    End Sub
#End Region

#Region "Properties"
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property LoanTypeID As Integer
    Public Property LoanTypeName As String
    Public Property LoanTypeNameAlternate As String
    Public Property DeductionCode As String

    Public Overridable Property Deduction As Deduction
    Public Overridable Property Loans As ICollection(Of Loan)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property PayrollSetups As ICollection(Of PayrollSetup)
#End Region

End Class
End Namespace
