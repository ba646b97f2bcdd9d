' Holds one account of a property by ClusterCode, PropertyCode and AccountNumber, with navigation
' sets for the ways mappings and setups shown here refer to it. Several mapping types appear
' twice, once per CR and DB suffix, so one account object keeps a separate set for each role.
' AdminUnit.Account reaches accounts of this type through a unit's BOStatisticMappings and their
' BOAccount reference.
Namespace Bayan.Entities
Public Class BOAccount

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property AccountNumber As String
    Public Property AccountName As String
    Public Property AccountNameAlternate As String

    Public Overridable Property [Property] As [Property]
    ''' <summary>
    ''' Each CR/DB pair below is two independent HashSets of the same type; adding to one does not
    ''' touch its partner.
    ''' </summary>
    Public Overridable Property BOAllowanceMappings_CRAccountNumber As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BOAllowanceMappings_DBAccountNumber As ICollection(Of BOAllowanceMapping) = New HashSet(Of BOAllowanceMapping)
    Public Overridable Property BODeductionMappings_CRAccountNumber As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    ''' <summary>
    ''' Deductions carry three sets here: a CR one and an Employer CR/DB pair, with no plain DB set
    ''' among them.
    ''' </summary>
    Public Overridable Property BODeductionMappings_EmployerCRAccountNumber As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODeductionMappings_EmployerDBAccountNumber As ICollection(Of BODeductionMapping) = New HashSet(Of BODeductionMapping)
    Public Overridable Property BODueSalaryMappings_DBAccountNumber As ICollection(Of BODueSalaryMapping) = New HashSet(Of BODueSalaryMapping)
    Public Overridable Property BOIndemnityMappings_CRAccountNumber As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    Public Overridable Property BOIndemnityMappings_DBAccountNumber As ICollection(Of BOIndemnityMapping) = New HashSet(Of BOIndemnityMapping)
    ''' <summary>
    ''' Three BOSetup sets named for the net salary, unclaimed wages and vouch difference account
    ''' numbers; BOSetups3 further down is a fourth set of the same type.
    ''' </summary>
    Public Overridable Property BOSetups_NetSalaryAccountNumber As ICollection(Of BOSetup) = New HashSet(Of BOSetup)
    Public Overridable Property BOSetups_UnclaimedWagesAccountNumber As ICollection(Of BOSetup) = New HashSet(Of BOSetup)
    Public Overridable Property BOSetups_VouchDifferenceAccountNumber As ICollection(Of BOSetup) = New HashSet(Of BOSetup)
    ''' <summary>
    ''' The only BOStatisticMapping set here; AdminUnit.Account returns the BOAccount of a unit's
    ''' mapping, which is an object of this type.
    ''' </summary>
    Public Overridable Property BOStatisticMappings As ICollection(Of BOStatisticMapping) = New HashSet(Of BOStatisticMapping)
    Public Overridable Property BOTicketMappings_CRAccountNumber As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOTicketMappings_DBAccountNumber As ICollection(Of BOTicketMapping) = New HashSet(Of BOTicketMapping)
    Public Overridable Property BOVacationTypeMappings_CRAccountNumber As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)
    Public Overridable Property BOVacationTypeMappings_DBAccountNumber As ICollection(Of BOVacationTypeMapping) = New HashSet(Of BOVacationTypeMapping)

    Public Overridable Property BOSetups3 As ICollection(Of BOSetup) = New HashSet(Of BOSetup)
    Public Overridable Property BOVoucherDetails As ICollection(Of BOVoucherDetail) = New HashSet(Of BOVoucherDetail)
End Class
End Namespace
