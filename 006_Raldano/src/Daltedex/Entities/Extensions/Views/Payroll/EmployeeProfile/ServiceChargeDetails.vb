' Adds service charge settings to BasicDetails as public nullable fields, where Nothing means no
' value rather than false or zero.
Namespace Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile

    Public Class ServiceChargeDetails
        Inherits Views.HR.EmployeeProfile.BasicDetails


        Public FixedServiceCharge As Boolean?
        Public ServiceChargeAmount As Decimal?
        Public ServiceChargePoints As Decimal?

    End Class


End Namespace
