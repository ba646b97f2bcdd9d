' An institute per cluster and property with its names and contact details: country, city,
' address, post box, postal code, phone, fax and e-mail. The tutors and course calendar entries
' tied to it sit in collections that start empty, and CountryCode links it to a Country.
Namespace Daltedex.Entities
Partial Public Class TRInstitute
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property InstituteCode As String
    Public Property InstituteName As String
    Public Property InstituteNameAlternate As String
    Public Property CountryCode As String
    Public Property City As String
    Public Property Address As String
    Public Property POBox As String
    Public Property PostalCode As String
    Public Property Phone As String
    Public Property Fax As String
    Public Property EMail As String


    Public Overridable Property TRTutors As ICollection(Of TRTutor) = New HashSet(Of TRTutor)
    Public Overridable Property TRCourseCalendars As ICollection(Of TRCourseCalendar) = New HashSet(Of TRCourseCalendar)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property Country As Country

End Class
End Namespace
