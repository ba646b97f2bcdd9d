Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
    ''' <summary>
    ''' Each name has short, standard and full forms, and each form has its own Alternate
    ''' counterpart.
    ''' </summary>
    Public Class BasicDetails
        Property ClusterCode() As String
        Property PropertyCode() As String
        Property EmployeeNumber() As String
        Property EmployeeShortName() As String
        Property EmployeeStandardName() As String
        Property EmployeeFullName() As String
        Property EmployeeShortNameAlternate() As String
        Property EmployeeStandardNameAlternate() As String
        Property EmployeeFullNameAlternate() As String
        ''' <summary>
        ''' The employee's attendance card number; the attendance monitor (TK.Queries) joins the
        ''' employees to their daily sheets by it.
        ''' </summary>
        Property CardNumber() As String
    End Class
End Namespace
