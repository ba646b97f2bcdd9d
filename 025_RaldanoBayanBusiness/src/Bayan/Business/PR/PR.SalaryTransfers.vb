' The salary transfer of a current employee that PR.DueSalaryAndBankTransfers (CalculateCurrentEmployeeSalaryTransfers)
' calls and no file holds, written beside its terminated-employee counterpart.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.PR

    Partial Public Class PR

        ''' <summary>
        ''' Splits the net salary over the employee's active banks: each bank with a TransferAmount
        ''' gets that amount (at most what is left), in TransferID order; the bank without an
        ''' amount gets the rest. What no bank takes stays cash. A negative salary is not
        ''' transferred and is logged as an "N" message, as for terminated employees.
        ''' </summary>
        Private Sub InsertSalaryTransferForCurrentEmployees(ByVal Employee As Employee,
                                                            ByVal PayrollMonth As PayrollMonth,
                                                            ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                            ByVal RemainingSalary As Decimal,
                                                            ByVal Commit As Boolean)
            If RemainingSalary < 0 Then
                InsertMessagesLog(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, "N",
                                  New AnonymousTypes.SystemLexicon("NegativeSalarynotTransferred").LexiconValue, False)
                Exit Sub
            End If
            If RemainingSalary = 0 Then Exit Sub

            Dim ActiveBanks As List(Of EmployeeBank) = GetActiveEmployeeBanks(Employee)
            Dim Transfers As New Dictionary(Of String, Decimal)
            For Each Bank As EmployeeBank In ActiveBanks.Where(Function(B) B.TransferAmount.HasValue).OrderBy(Function(B) B.TransferID)
                If RemainingSalary <= 0 Then Exit For
                Dim Amount As Decimal = Math.Min(Bank.TransferAmount.Value, RemainingSalary)
                If Amount <= 0 Then Continue For
                Transfers(Bank.BankBranchCode) = If(Transfers.ContainsKey(Bank.BankBranchCode), Transfers(Bank.BankBranchCode), 0D) + Amount
                RemainingSalary -= Amount
            Next
            Dim OpenBank As EmployeeBank = ActiveBanks.Where(Function(B) Not B.TransferAmount.HasValue).OrderBy(Function(B) B.TransferID).FirstOrDefault
            If OpenBank IsNot Nothing AndAlso RemainingSalary > 0 Then
                Transfers(OpenBank.BankBranchCode) = If(Transfers.ContainsKey(OpenBank.BankBranchCode), Transfers(OpenBank.BankBranchCode), 0D) + RemainingSalary
            End If

            For Each Transfer In Transfers
                InsertMonthlyPayrollBankTransfer(New MonthlyPayrollBankTransfer With {.ClusterCode = Employee.ClusterCode,
                                                                                      .PropertyCode = Employee.PropertyCode,
                                                                                      .PayMonth = PayrollMonth.PayMonth,
                                                                                      .EmployeeNumber = Employee.EmployeeNumber,
                                                                                      .BankBranchCode = Transfer.Key,
                                                                                      .TransferAmount = Transfer.Value}, False)
            Next
            If Transfers.Count > 0 Then
                EmployeeMonthlyPayroll.BankBranchCode = If(OpenBank IsNot Nothing AndAlso Transfers.ContainsKey(OpenBank.BankBranchCode), OpenBank.BankBranchCode, Transfers.Keys.First)
            End If
            SaveChanges(Commit)
        End Sub

    End Class

End Namespace
