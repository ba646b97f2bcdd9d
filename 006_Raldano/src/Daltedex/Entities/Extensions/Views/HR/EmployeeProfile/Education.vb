' One degree of an employee: the year, the country and the degree each as a code with two names,
' the institute, the specialty, and the degree document.
Imports Raldano.Core
Imports Raldano.Core.DataPortability

Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

#Region "Employee"

    Public Class Education

#Region "Declarations"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property DegreeYear As Integer
        Public Property CountryCode As String
        Public Property CountryName As String
        Public Property CountryNameAlternate As String
        Public Property DegreeCode As String
        Public Property DegreeName As String
        Public Property DegreeNameAlternate As String
        Public Property Institute As String
        Public Property Specialty As String
        ''' <summary>
        ''' Raw bytes of the degree document, which may be Nothing; its type is held separately as
        ''' text in DegreeDocumentType.
        ''' </summary>
        Public Property DegreeDocument As Byte()
        Public Property DegreeDocumentType As String

#End Region

    End Class

#End Region

End Namespace
