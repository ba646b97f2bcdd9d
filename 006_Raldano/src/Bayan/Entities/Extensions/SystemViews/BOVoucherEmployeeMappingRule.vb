' Plain data holder for one employee voucher mapping rule. It holds allowance, deduction and
' vacation type codes, and account numbers paired with value strings for the employee and employer
' sides. It also holds the payroll line the rule belongs to.
Namespace Bayan.Entities.Extensions.SystemViews
    Public Class BOVoucherEmployeeMappingRule

        Property RuleNumber As Integer?
        Property MonthlyPayroll As MonthlyPayroll
        Property AllowanceCode As String
        Property DeductionCode As String
        Property VacationTypeCode As String
        Property CRAccountNumber As String
        Property CRTvalues As String
        Property DBAccountNumber As String
        Property DBTValues As String
        Property EmployerDBAccountNumber As String
        Property EmployerDBTvalues As String
        Property EmployerCRAccountNumber As String
        Property EmployerCRTvalues As String

        Property CreditAccountNatureCode As Integer?
        Property DebitAccount As String
        Property MappingRuleCode As String
        ''' <summary>
        ''' The employee of the rule's payroll line.
        ''' </summary>
        ReadOnly Property EmployeeNumber As String
            Get
                ' Returns Nothing when no payroll is attached, instead of throwing.
                Return If(MonthlyPayroll Is Nothing, Nothing, MonthlyPayroll.EmployeeNumber)
            End Get
        End Property
    End Class
End Namespace
