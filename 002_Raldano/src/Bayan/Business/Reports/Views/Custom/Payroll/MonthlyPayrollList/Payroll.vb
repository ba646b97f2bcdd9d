Namespace Bayan.Business.Reports.Views.Custom.Payroll.MonthlyPayrollList
    ''' <summary>
    ''' A single payroll line. The record type groups lines as earning, deduction or employer
    ''' deduction, and the detail code names the item.
    ''' </summary>
    Public Class Payroll
        Inherits Employee.Employee


        ''' <summary>
        ''' Record type code, like earning, deduction, employer deduction.
        ''' </summary>
        Public Property RecordTypeCode As Decimal

        ''' <summary>
        ''' Record type name, like earning, deduction, employer deduction.
        ''' </summary>
        Public Property RecordTypeName As String

        ''' <summary>
        ''' Record type alternate name, like earning, deduction, employer deduction.
        ''' </summary>
        Public Property RecordTypeNameAlternate As String

        ''' <summary>
        ''' Earning or deduction code, like basic, food and others.
        ''' </summary>
        Public Property DetailCode As String

        ''' <summary>
        ''' Earning or deduction name, like basic, food and others.
        ''' </summary>
        Public Property DetailName As String

        ''' <summary>
        ''' Earning or deduction alternate name, like basic, food and others.
        ''' </summary>
        Public Property DetailNameAlternate As String

        ''' <summary>
        ''' Earning or deduction amount.
        ''' </summary>
        Public Property Amount As Decimal

        ''' <summary>The employer lines that belong to this row, where a query nests them (the summed employer rows carry none).</summary>
        Public Property EmployerRecords As List(Of Payroll)
    End Class

    ''' <summary>
    ''' Transfer summary for an employee. ExchangeRate is Double while the amounts are Decimal, so
    ''' combining them needs an explicit conversion, and Double arithmetic may round.
    ''' </summary>
    Public Class PayrollBankTransfer
        Inherits Employee.Employee

        Public Property Calculated As Boolean
        Public Property Terminated As Boolean

        Public Property BankCode As String
        Public Property BankName As String
        Public Property BankNameAlternate As String

        Public Property BankBranchCode As String
        Public Property BankBranchName As String
        Public Property BankBranchNameAlternate As String

        Public Property TotalDeductions As Decimal
        Public Property NetSalary As Decimal
        Public Property TransferAmount As Decimal
        Public Property ExchangeRate As Double
    End Class

End Namespace
