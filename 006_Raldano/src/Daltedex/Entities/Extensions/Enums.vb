Namespace Daltedex.Entities.Extensions.Enums

    ''' <summary>
    ''' The vacation cost modes of the pay modes' VacationCostModeCode: 1 job gross, 2 salary,
    ''' 3 daily wage, 4 custom (PR.AccrualPaymentsSheet, GetEmployeeVacationDayRate).
    ''' </summary>
    Public Enum VacationCostMode As Integer
        JobGross = 1
        Salary = 2
        DailyWage = 3
        Custom = 4
    End Enum

    ''' <summary>
    ''' The income tax exemption types (IncomeTaxExemptionType.ExemptionTypeID), numbered as the
    ''' Bayan line's Constants.IncomeTaxExemptionTypes (allowance 1, deduction 2, salary 3,
    ''' personal 4, family 5); the income tax exemption takes the remaining number.
    ''' </summary>
    Public Enum IncomeTaxExemptionType As Integer
        Allowance = 1
        Deduction = 2
        Salary = 3
        Personal = 4
        Dependants = 5
        IncomeTax = 6
    End Enum

    ''' <summary>
    ''' The second part of a dependants exemption's key (PR.IncomeTaxPersonalExemptions writes "rule,1" for a student
    ''' exemption and "rule,2" for a family exemption).
    ''' </summary>
    Public Enum IncomeTaxDependantsExemptionType As Integer
        Student = 1
        Familiy = 2
    End Enum

    ''' <summary>
    ''' The value written in an exemption key's part that has no value.
    ''' </summary>
    Public Enum IncomeTaxExemptionDefault As Integer
        NoValue = 0
    End Enum

    ''' <summary>
    ''' The vacation type codes the payroll's vacation totals pick by name (PR.VacationsAndMovements compares a
    ''' vacation's VacationTypeCode with the member's name).
    ''' </summary>
    Public Enum VacationType As Integer
        Current_Vacation = 1
        Vacation_Excess = 2
        EOS_Paid_Vacation = 3
        EOS_Unpaid_Vacation = 4
        Prev_Vacation_Balance = 5
        Unpaid_Vacation = 6
        Infra_Vacation = 7
    End Enum

End Namespace
