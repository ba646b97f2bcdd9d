' Pairs a dependant number, held as text, with one official document.
Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    Public Class DependantOfficialDocumentDetails

        Property DependantNumber() As String
        Property OfficialDocument() As OfficialDocument


    End Class
End Namespace
