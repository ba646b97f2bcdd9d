' Gathers an authorized employee's main details: the property pair, group, password state and
' login dates, plus a SummarizedMainDetails object taken from the imported EmployeeProfile views.
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Entities.Extensions.Views.Setup.Security.AuthorizedEmployee
Public Class MainDetails

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Created with each instance, so it is not Nothing unless a caller assigns Nothing.
    ''' </summary>
    Public Property SummarizedMainDetails As New SummarizedMainDetails
#Region " Employee Property "
    Public Property PropertyCode As String
    Public Property PropertyName As String
    Public Property PropertyNameAlternate As String
    Public Property EmployeePropertyCode As String
    Public Property EmployeePropertyName As String
    Public Property EmployeePropertyNameAlternate As String
    Public Property GroupID As Integer
    ''' <summary>
    ''' Always True and has no setter; no other field changes it.
    ''' </summary>
    Public ReadOnly Property IsAuthorized As Boolean
        Get
            Return True
        End Get
    End Property
#End Region
    Public Property LoginPassword As String

    Public Property DefaultLanguageCode As String
    Public Property PasswordBlocked As Boolean
    Public Property PasswordNeverExpires As Boolean
    Public Property PasswordExpired As Boolean
    Public Property PasswordLastChangeDate As Nullable(Of DateTime)
    Public Property LastLoginDate As Nullable(Of DateTime)
    Public Property LastFailedLoginDate As Nullable(Of DateTime)
End Class
End Namespace
