' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/Custom/HR/EmployeeDependant.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.Custom.HR

''' <summary>
''' Each row names its employee through ClusterCode, PropertyCode and EmployeeNumber, and names the
''' dependant through DependantNumber.
''' </summary>
Public Class EmployeeDependant
    Public Property ClusterCode As String
    Public Property PropertyCode As String 
    Public Property EmployeeNumber As String
    Public Property DependantNumber As Integer
    Public Property DependantTypeCode As String
    Public Property DependantName As String
    Public Property DependantNameAlternate As String
    Public Property BirthDate As Date
    Public Property BirthPlace As String
    ''' <summary>
    ''' This nullable Boolean gives three states (True, False and Nothing), while the other cover
    ''' flags are plain Boolean and read False when unset.
    ''' </summary>
    Public Property CoveredByMedicalInsurance As Boolean?
    Public Property InformDate As Date?
    Public Property Student As Boolean
    Public Property MIBeneficiary As Boolean
    Public Property MIBenefitDate As Date?
    ''' <summary>
    ''' The two full-cover flags are independent properties, and nothing in this class prevents both
    ''' from being True.
    ''' </summary>
    Public Property FullyCoveredByEmployer As Boolean
    Public Property FullyCoveredByEmployee As Boolean
    Public Property DICover As Boolean
    Public Property OICover As Boolean
    Public Property MINumber As String
    Public Property Unemployed As Boolean
    Public Property EligibleForIncomeTaxExemption As Boolean
    Public Property SchoolTypeCode As String
    Public Property SchoolTypeName As String
    Public Property SchoolTypeNameAlternate As String
    Public Property NationalNumber As String
    Public Property MonthsPerTicketEntitlement As Integer
End Class

End Namespace
