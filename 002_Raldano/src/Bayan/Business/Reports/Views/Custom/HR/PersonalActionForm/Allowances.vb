' The personnel action form's allowance rows (CustomReport/DataSource/PersonalActionForm/Extensions.vb).
Namespace Bayan.Business.Reports.Views.Custom.HR.PersonalActionForm
    ''' <summary>
    ''' One recurring allowance of an employee's profile, with the allowance's names.
    ''' </summary>
    Public Class EmployeeProfileAllowance
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property AllowanceCode As String
        Public Property AllowanceName As String
        Public Property AllowanceNameAlternate As String
        Public Property AllowanceAmount As Decimal
        Public Property OriginalAmount As Decimal
        Public Property StartDate As Date?
        Public Property EndDate As Date?
        Public Property AllowanceDays As Decimal
        Public Property Daily As Boolean
        Public Property DependantCount As Integer
        Public Property IncludedDependants As String
        Public Property IsSchoolingAllowance As Boolean
    End Class

    ''' <summary>
    ''' One recurring allowance that the property's setup gives an employee, with the allowance's names.
    ''' </summary>
    Public Class EmployeePropertyAllowance
        Inherits EmployeeProfileAllowance
    End Class
End Namespace
