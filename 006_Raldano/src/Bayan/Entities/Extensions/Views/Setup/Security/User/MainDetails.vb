' Holds one user's details as plain read-write auto-implemented properties with no logic, so any
' validation or agreement between fields is left to the code that fills and reads it.
Namespace Bayan.Entities.Extensions.Views.Setup.Security.User
Public Class MainDetails
    Public Property ClusterCode() As String
    Public Property UserID() As Integer
    Public Property UserName() As String
    Public Property UserNameAlternate() As String
    Public Property LoginName() As String
    Public Property LoginPassword() As String
    Public Property DefaultLanguageCode() As String
    Public Property DefaultPropertyCode() As String
    Public Property Active() As Boolean
    Public Property Blocked() As Boolean
    Public Property PasswordNeverExpires() As Boolean
    Public Property PasswordExpired() As Boolean
    ''' <summary>
    ''' Stored as raw byte arrays with no size or format check here.
    ''' </summary>
    Public Property Signature() As Byte()
    Public Property Email() As String
    Public Property ProfilePhoto() As Byte()
    Public Property EmployeeNumber() As String
End Class
End Namespace
