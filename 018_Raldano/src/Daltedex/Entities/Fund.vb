' Describes one fund under a cluster and property: its names, employee and employer shares,
' optional month and minimum-day counts, and the deduction it is linked to. FundEmployeeTypes
' lists the employee types attached to the fund and FundExclusions lists the employees excluded
' from it. Both collections start empty, never Nothing.
Namespace Daltedex.Entities
    Public Class Fund
#Region "Properties"

        Public Property ClusterCode As String

        Public Property PropertyCode As String

        Public Property FundCode As String

        Public Property FundName As String

        Public Property FundNameAlternate As String

        ''' <summary>
        ''' Starts False, the same as the Boolean default.
        ''' </summary>
        Public Property PercentOfBasic As Boolean = False

        ''' <summary>
        ''' Both shares are Decimal and start at 0, so a new fund has no shares until they are set.
        ''' </summary>
        Public Property EmployeeShare As Decimal = 0

        Public Property EmployerShare As Decimal = 0

        ''' <summary>
        ''' Both counts are Nullable, so Nothing means no value is set.
        ''' </summary>
        Public Property FundMonths As Nullable(Of Integer)

        ''' <summary>
        ''' Pairs with the Deduction navigation property.
        ''' </summary>
        Public Property DeductionCode As String

        Public Property FundMinimumDays As Nullable(Of Integer)

#End Region

#Region "Navigation Properties"

        Public Overridable Property Deduction As Deduction

        Public Overridable Property FundEmployeeTypes As ICollection(Of FundEmployeeType) = New HashSet(Of FundEmployeeType)

        Public Overridable Property FundExclusions As ICollection(Of FundExclusion) = New HashSet(Of FundExclusion)

        Public Overridable Property [Property] As Entities.Property

#End Region

    End Class
End Namespace
