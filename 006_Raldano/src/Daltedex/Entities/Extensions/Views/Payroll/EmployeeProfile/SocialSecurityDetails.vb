' Adds social security membership, number, enrollment date, salary, and employee and employer
' shares to BasicDetails, all as public fields rather than properties and none of them nullable.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class SocialSecurityDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails

        Public SocialSecurityMember As Boolean
        Public SocialSecurityNumber As String
        Public SocialSecurityEnrollmentDate As Date
        Public ReturnSocialSecurity As Boolean
        Public SocialSecuritySalary As Decimal
        Public SocialSecurityEmployeeShare As Decimal
        Public SocialSecurityEmployerShare As Decimal


    End Class

End Namespace
