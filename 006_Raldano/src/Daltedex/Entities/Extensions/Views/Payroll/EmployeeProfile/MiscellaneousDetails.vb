' Adds a single free-text Remarks value to BasicDetails for an employee's payroll profile.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class MiscellaneousDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails


#Region "Properties"

        Public Property Remarks As String

#End Region

    End Class

End Namespace
