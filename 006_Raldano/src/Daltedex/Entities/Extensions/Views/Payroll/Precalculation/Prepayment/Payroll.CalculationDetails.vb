' Bundles the inputs of a prepayment calculation: salary details plus lists of allowance,
' deduction and vacation details, all typed from the Payroll.Calculation.Employee views. The lists
' are not created here.
Namespace Daltedex.Entities.Extensions.Views.Payroll.Precalculation.Prepayment


    Public Class CalculationDetails


#Region "Properties"

        Public Property SalaryDetails As Payroll.Calculation.Employee.SalaryDetails

        Public Property AllowanceDetailsList As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.AllowanceDetails)

        Public Property DeductionDetailsList As List(Of Entities.Extensions.Views.Payroll.Calculation.Employee.DeductionDetails)

        Public Property VacationDetailsList As List(Of Views.Payroll.Calculation.Employee.VacationDetails)

#End Region

    End Class

End Namespace
