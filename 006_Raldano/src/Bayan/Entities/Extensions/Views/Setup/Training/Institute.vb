' Holds one institute's code, names and contact details as plain read-write string properties,
' none of which is validated or required here.
Namespace Bayan.Entities.Extensions.Views.Setup.Training
Public Class Institute
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property InstituteCode As String
    Public Property InstituteName As String
    Public Property InstituteNameAlternate As String
    ''' <summary>
    ''' Stored as an unchecked string.
    ''' </summary>
    Public Property CountryCode As String
    Public Property City As String
    Public Property Address As String
    Public Property POBox As String
    Public Property PostalCode As String
    Public Property Phone As String
    Public Property Fax As String
    Public Property EMail As String
End Class
End Namespace
