' Adds payroll-side salary figures, plus bonus and suspension flags, to BasicDetails. It also
' holds an HR IndemnityDetails that is created with each instance, so it is not Nothing at first.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class MainDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails


#Region "Properties"

        Public Property StartBasicSalary As Decimal
        Public Property CurrentBasicSalary As Decimal
        Public Property EligibleForBonus As Boolean
        Public Property SuspendSalary As Boolean

        Public Property IndemnityDetails As Views.HR.EmployeeProfile.IndemnityDetails = New Views.HR.EmployeeProfile.IndemnityDetails

#End Region

    End Class

End Namespace
