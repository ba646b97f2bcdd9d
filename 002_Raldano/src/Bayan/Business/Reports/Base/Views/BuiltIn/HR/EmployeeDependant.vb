' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/EmployeeDependant.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR
''' <summary>
''' Standalone dependant row that names its employee through its own ClusterCode, PropertyCode and
''' EmployeeNumber columns rather than inheriting EmployeeBase.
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
	''' CoveredByMedicalInsurance is a nullable Boolean with three states (True, False, Nothing),
	''' unlike MIBeneficiary and the other plain Boolean flags here, which read False when unset.
	''' </summary>
	Public Property CoveredByMedicalInsurance As Boolean?
	Public Property InformDate As Date?
	Public Property Student As Boolean
	Public Property MIBeneficiary As Boolean
	Public Property MIBenefitDate As Date?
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
