' Holds the employee bank-transfer rules of the HR business manager: lookup of an employee's
' transfer records and the checks run before saving, deleting or replacing them. Each check first
' reads the current payroll month, the property and the user's flags, and stops when HR for the
' property or the employee is blocked. All lookups build on GetEmployeeBanks, whose query the
' other methods filter or load into memory. The amount rules compare the sum of the set transfer
' amounts with the employee's current basic salary and reject a zero amount.
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Constants
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Extensions

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


#Region "بيانات التحويلات البنكية"

        ''' <summary>
        ''' Checks a single transfer record before it is saved, throwing on the first rule it
        ''' breaks; it returns nothing when every rule passes.
        ''' </summary>
        Private Sub ValidateEmployeeBank(ByVal EmployeeBank As EmployeeBank, ByVal UserID As Integer)

            Dim CurrentPayrollMonth As PayrollMonth = Nothing
            Dim Property_ As Entities.Property = Nothing
            Dim UserFlags As SystemViews.Rights.UserFlags = Nothing
            Dim Employee As Entities.Employee = Nothing

            Dim ST As IST = GetST()
            CurrentPayrollMonth = Me.GetCurrentPayrollMonth(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode)
            Property_ = ST.GetProperty(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode)
            UserFlags = ST.GetUserFlags(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, UserID)
            ' Uses `And`, not `AndAlso`, so both sides are evaluated; the user flag only lifts the
            ' property-wide HR block.
            If Property_.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException
            ' The block is checked for the pay month that GetCurrentPayrollMonth reports as
            ' current, so the payroll month must exist.
            If IsEmployeeBlocked(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, EmployeeBank.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then Throw New EmployeeIsBlockedException

            ' (الرقم البنكي): هذا الحقل إجباري.
            If String.IsNullOrEmpty(EmployeeBank.BankAccountNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeBank, String)(Function(T) T.BankAccountNumber))


            ' Loaded once into a list so that the sum and the Exists search below read the same
            ' rows without querying again.
            Dim EmpBanks As List(Of EmployeeBank) = GetEmployeeBanks(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, EmployeeBank.EmployeeNumber).ToList

            ' إذا لم يتم تحديد مبلغ التحويل داخل الشركة:
            ' بحيث يكون مجموع المبالغ (المحددة) التي سيتم
            ' تحويلها خارج الشركة مساوياً للراتب الأساسي 
            ' الحالي للموظف أو أكثر منه
            If EmployeeBank.TransferAmount.HasValue AndAlso EmployeeBank.TransferAmount <> 0 Then
                ' Nulls are skipped by the Where, and an empty list sums to 0. With existing
                ' amounts 3000 and 1000 and a new amount of 500, SumBanks is 4500.
                Dim SumBanks As Decimal? = EmpBanks.Where(Function(T) T.TransferAmount IsNot Nothing).Sum(Function(T) T.TransferAmount) + EmployeeBank.TransferAmount
                Employee = GetEmployee(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, EmployeeBank.EmployeeNumber)


                ' Throws when the summed amounts exceed the basic salary: with a salary of 4000
                ' and a sum of 4500 it throws, and with a sum of 4000 it passes.
                If Employee.CurrentBasicSalary < SumBanks Then
                    Throw New TotalTransferAmountLessThanCurrentBasicSalaryException()
                End If
            End If

            ' A zero amount skips the sum check above and is rejected here as an invalid value.
            If EmployeeBank.TransferAmount.HasValue AndAlso EmployeeBank.TransferAmount = 0 Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeBank, Decimal?)(Function(T) T.TransferAmount))
            End If

            ' 3.	إذا لم يتم تحديد مبلغ التحويل داخل الشركة:
            ' فإنه لا يجوز التحويل خارج الشركة بأكثر من تحويل.
            If Not EmployeeBank.TransferAmount.HasValue Then
                ' When no amount is given, each stored record is tested with the new record's
                ' IsEqualTo. Any match is treated as a second unlimited transfer.
                If EmpBanks.Exists(AddressOf EmployeeBank.IsEqualTo) Then
                    Throw New MoreThanOneBankTransferException()
                End If
            End If

        End Sub

        ''' <summary>
        ''' For a delete, only the two block checks run; the record's fields are not checked.
        ''' </summary>
        Private Sub ValidatDeleteEmployeeBank(ByVal EmployeeBank As EmployeeBank, ByVal UserID As Integer)

            Dim CurrentPayrollMonth As PayrollMonth = Nothing
            Dim Property_ As Entities.Property = Nothing
            Dim UserFlags As SystemViews.Rights.UserFlags = Nothing

            CurrentPayrollMonth = Me.GetCurrentPayrollMonth(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode)
            Property_ = GetST.GetProperty(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode)
            UserFlags = GetST.GetUserFlags(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, UserID)
            If Property_.HRBlocked And Not UserFlags.CanBlockHumanResources Then Throw New HumanResourcesIsBlockedException
            If IsEmployeeBlocked(EmployeeBank.ClusterCode, EmployeeBank.PropertyCode, EmployeeBank.EmployeeNumber, CurrentPayrollMonth.PayMonth) Then Throw New EmployeeIsBlockedException

        End Sub

        ''' <summary>
        ''' SingleOrDefault returns Nothing when no record of the employee has this branch code and
        ''' throws when more than one has it.
        ''' </summary>
        Private Function GetEmployeeBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal BankBranchCode As String) As EmployeeBank

            Return GetEmployeeBanks(ClusterCode, PropertyCode, EmployeeNumber).SingleOrDefault(Function(Bank) Bank.BankBranchCode = BankBranchCode)

        End Function

        ''' <summary>
        ''' The same lookup as above, keyed by TransferID within the employee's records.
        ''' </summary>
        Private Function GetEmployeeBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransferID As Integer) As EmployeeBank

            Return GetEmployeeBanks(ClusterCode, PropertyCode, EmployeeNumber).SingleOrDefault(Function(Bank) Bank.TransferID = TransferID)

        End Function

        ''' <summary>
        ''' Matches on both branch code and account number, so one branch can hold several accounts
        ''' as long as the numbers differ.
        ''' </summary>
        Private Function GetEmployeeBank(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal BankBranchCode As String, ByVal BankAccountNumber As String) As EmployeeBank

            Return GetEmployeeBanks(ClusterCode, PropertyCode, EmployeeNumber).SingleOrDefault(Function(Bank) Bank.BankBranchCode = BankBranchCode AndAlso Bank.BankAccountNumber = BankAccountNumber)

        End Function

        ''' <summary>
        ''' Checks a whole list of transfers at once, using the list rather than the stored records.
        ''' ApplyValidation picks the full profile checks for the user, or only the employee block
        ''' check.
        ''' </summary>
        Private Sub ValidateEmployeeBanks(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal SalaryTransfers As List(Of Views.HR.EmployeeProfile.SalaryTransfer), ByVal UserId As Integer, ByVal ApplyValidation As Boolean)

            Dim CurrentPayrollMonth As PayrollMonth = Nothing
            Dim Employee As Entities.Employee = Nothing
            Dim Salaries As Decimal? = Nothing
            Dim User As User = Nothing

            Dim ST As IST = Me.GetST
            CurrentPayrollMonth = Me.GetCurrentPayrollMonth(ClusterCode, PropertyCode)
            If ApplyValidation Then
                ' The user's default property and employee number are passed on to
                ' ValidateEmployeeProfileDetailsAffectPayroll.
                User = Me.GetST.GetUser(ClusterCode, UserId)
                EmployeeProfileCommonValidation(ClusterCode, PropertyCode, EmployeeNumber)
                Me.ValidateEmployeeProfileDetailsAffectPayroll(ClusterCode, PropertyCode, EmployeeNumber, User.DefaultPropertyCode, User.EmployeeNumber)
            Else
                If IsEmployeeBlocked(ClusterCode, PropertyCode, EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
                    Throw New EmployeeIsBlockedException()
                End If
            End If

            ' 2.	إذا لم يتم تحديد مبلغ التحويل داخل الشركة:
            ' بحيث يكون مجموع المبالغ (المحددة) التي سيتم
            ' تحويلها خارج الشركة مساوياً للراتب الأساسي 
            ' الحالي للموظف أو أكثر منه
            Salaries = SalaryTransfers.Where(Function(T) T.TransferAmount IsNot Nothing).Sum(Function(T) T.TransferAmount)
            Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' If no transfer has an amount, Salaries is 0 and this check does not throw for any
            ' salary that is zero or more.
            If Employee.CurrentBasicSalary < Salaries Then
                Throw New TotalTransferAmountLessThanCurrentBasicSalaryException()
            End If

            ' 3.	إذا لم يتم تحديد مبلغ التحويل داخل الشركة:
            ' فإنه لا يجوز التحويل خارج الشركة بأكثر من تحويل.
            For index As Integer = 0 To SalaryTransfers.Count - 1
                ' Zero amounts are rejected entry by entry, so the first zero entry stops the
                ' loop.
                If SalaryTransfers(index).TransferAmount.HasValue AndAlso SalaryTransfers(index).TransferAmount = 0 Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeBank, Decimal?)(Function(T) T.TransferAmount))
                End If
                If Not SalaryTransfers(index).TransferAmount.HasValue Then
                    ' Searches the whole list, the current entry included, with that entry's
                    ' IsEqualTo.
                    If SalaryTransfers.Exists(AddressOf SalaryTransfers(index).IsEqualTo) Then
                        Throw New MoreThanOneBankTransferException()
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Returns a deferred query: nothing is read until a caller enumerates it, so the callers'
        ''' filters, SingleOrDefault and ToList run against the data context.
        ''' </summary>
        Public Function GetEmployeeBanks(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As IQueryable(Of EmployeeBank) Implements IHR.GetEmployeeBanks

            Return (From b In New EmployeeBankPrst(DataContext).GetAll() _
                    Where b.ClusterCode = ClusterCode _
                            And b.PropertyCode = PropertyCode _
                            And b.EmployeeNumber = EmployeeNumber)

        End Function


#End Region


    End Class
End Namespace
