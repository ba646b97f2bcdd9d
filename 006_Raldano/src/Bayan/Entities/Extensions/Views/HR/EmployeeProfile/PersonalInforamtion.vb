' Contact, nationality, language, health and government-number details for one employee, keyed by
' cluster, property and employee number.
Namespace Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Public Class PersonalInforamtion

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property EmployeeNumber As String

    Public Property City As String
    Public Property HomeAddress As String
    Public Property HomePhone As String
    Public Property MobileNumber As String
    Public Property Email As String
    Public Property BusinessEmail As String
    Public Property POBox As String
    Public Property PostalCode As String
    Public Property EmergencyContact As String
    Public Property NationalityCode As String
    Public Property NationalNumber As String
    ''' <summary>
    ''' Initialised with an empty list, so a new instance yields Nothing here only if Nothing is
    ''' assigned; the same holds for Languages.
    ''' </summary>
    Public Property OtherNationalities As New List(Of Country)
    Public Property Languages As New List(Of Language)

    Public Property HealthStateCode As String
    Public Property BloodTypeCode As String
    Public Property MinistryOfLaborNumber As String
    Public Property SocialSecurityNumber As String
    Public Property IncomeTaxNumber As String

End Class
End Namespace
