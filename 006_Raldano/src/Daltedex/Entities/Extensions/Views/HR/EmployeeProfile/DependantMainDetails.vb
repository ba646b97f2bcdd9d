' One dependant of an employee, keyed by ClusterCode, PropertyCode, EmployeeNumber and
' DependatNumber, with type and school type each as a code and two names, birth details and a
' national number.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class DependantMainDetails

        Property ClusterCode() As String
        Property PropertyCode() As String
        Property EmployeeNumber() As String
        Property DependatNumber() As Int32
        Property DependantTypeCode() As String
        Property DependantTypeName() As String
        Property DependantTypeNameAlternate() As String
        Property DependantName() As String
        Property DependantNameAlternate() As String
        Property BirthDate() As Date
        Property BirthPlace() As String
        ''' <summary>
        ''' InformDate and MonthsPerTicketEntitlement are nullable; BirthDate is not, so every row
        ''' carries one.
        ''' </summary>
        Property InformDate() As System.Nullable(Of Date)
        Property MonthsPerTicketEntitlement() As System.Nullable(Of Int32)
        Property NationalNumber() As String
        Property SchoolTypeCode() As String
        Property SchoolTypeName() As String
        Property SchoolTypeNameAlternate() As String


    End Class
End Namespace
