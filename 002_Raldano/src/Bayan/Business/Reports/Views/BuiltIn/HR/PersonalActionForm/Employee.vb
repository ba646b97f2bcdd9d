' The personnel action form's main row (PersonnelActionForm.vb).
Namespace Bayan.Business.Reports.Views.BuiltIn.HR.PersonalActionForm
    ''' <summary>
    ''' The form's employee row (data set "Employee"): the employee report row.
    ''' </summary>
    Public Class Employee
        Inherits Views.BuiltIn.HR.Employee
    End Class
End Namespace
