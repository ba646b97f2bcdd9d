' Employee medical, optical, dental and life insurance details, keyed by cluster, property and
' employee number.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class MedicalInsuranceDetails

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String
    Public Property MedicalInsuranceMember As Boolean
    Public Property MedicalInsuranceNumber As String
    Public Property MedicalInsuranceClassCode As String
    Public Property CoveredByOpticalInsurance As Boolean
    Public Property CoveredByDentalInsurance As Boolean
    ''' <summary>
    ''' The shares are nullable, so Nothing means no value was set, which differs from zero.
    ''' </summary>
    Public Property EmployeeShare As Decimal?
    Public Property EmployerShare As Decimal?
    Public Property CoveredByLifeInsurance As Boolean
    Public Property LifeInsurancePolicyNumber As String
    Public Property LifeInsuranceCoverageAmount As Decimal?
    ''' <summary>
    ''' Not initialised, so it is Nothing until assigned; check it before iterating.
    ''' </summary>
    Public Property DependantMedicalInsuranceDetailsView As List(Of DependantMedicalInsuranceDetails)

End Class
End Namespace
