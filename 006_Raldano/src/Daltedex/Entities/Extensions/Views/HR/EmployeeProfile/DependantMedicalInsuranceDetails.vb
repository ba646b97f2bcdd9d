' A dependant's medical, optical and dental coverage, keyed like DependantMainDetails, with an
' optional benefit date.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class DependantMedicalInsuranceDetails

        Property ClusterCode() As String
        Property PropertyCode() As String
        Property EmployeeNumber() As String
        Property DependatNumber() As Int32
        ''' <summary>
        ''' Boolean flags default to False, so an unset row reads as not a beneficiary and not
        ''' covered.
        ''' </summary>
        Property MedicalInsuranceBeneficiary() As Boolean
        Property MedicalInsuranceNumber() As String
        Property MedicalInsuranceBenefitDate() As System.Nullable(Of Date)
        Property CoveredByOpticalInsurance() As Boolean
        Property CoveredByDentalInsurance() As Boolean
        Property FullyCoveredByEmployee() As Boolean
        Property FullyCoveredByEmployer() As Boolean


    End Class
End Namespace
