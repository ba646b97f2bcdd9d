' Flat data holder that combines an employee's summarized profile with login, password-state and
' property details; it has no methods, so nothing keeps its properties consistent with each other.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.Employee
Public Class MainDetails

    ''' <summary>
    ''' Initialized with a new instance, so it is not Nothing after construction unless it is
    ''' replaced.
    ''' </summary>
    Public Property SummarizedMainDetails As New Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails
    Public Property LoginPassword As String
    Public Property PasswordBlocked As Boolean
    Public Property PasswordNeverExpires As Boolean
    Public Property PasswordExpired As Boolean
    Public Property PasswordLastChangeDate As Date?
    Public Property LastLoginDate As Date?
    Public Property LastFailedLoginDate As Date?
    Public Property DefaultLanguageCode As String
    Public Property PropertyCode As String
    Public Property GroupID As Integer?
    Public Property PropertyName As String
    Public Property PropertyNameAlternate As String
    Public Property IsAuthorized As Boolean
    Public Property EmployeePropertyCode As String
    Public Property EmployeePropertyName As String
    Public Property EmployeePropertyNameAlternate As String
    ''' <summary>
    ''' Raw bytes that stay Nothing until assigned.
    ''' </summary>
    Public Property Signature As Byte()

End Class
End Namespace
