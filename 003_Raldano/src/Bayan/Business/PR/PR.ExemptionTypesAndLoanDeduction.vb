' Builds deferred Entity Framework queries over income tax exemption settings, each filtered by
' cluster and, where it applies, property, and computes how much a per-dependent exemption allows.
' It also deducts loan installments from a monthly payroll. The queries run only when enumerated,
' and each call makes a new persistence object over the shared DataContext. For loans, active
' unpaid loans are fetched, their installments falling in the payroll month are picked, and each
' is passed to ProcessLoanInstallmentDeductedFromSalary. Any failure there is rethrown as a
' PayrollCalculationException.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Criteria
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.PR.EmployeeLoan
Imports Raldano.Bayan.Interfaces.ST.EmployeeWorkStartDate
Imports Raldano.Bayan.Persistence.DBContext
Imports System.Data.Entity
Imports Raldano.Bayan.EF
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST.OrganizationalUnit
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes

Namespace Bayan.Business.PR


    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR


        ''' <summary>
        ''' Keeps the employee's cluster exemption types whose linked employee types include this
        ''' employee's type, so an exemption with no linked types never applies.
        ''' </summary>
        Private Function GetEmployeeIncomeTaxExemptionTypes(ByVal Employee As Employee) As Linq.IQueryable(Of IncomeTaxExemptionType)
            Return (From ExemptionType In GetIncomeTaxExemptionTypes(Employee.ClusterCode)
                    Where ExemptionType.IncomeTaxExemptionEmployeeTypes.Any(Function(x) x.EmployeeTypeCode = Employee.EmployeeTypeCode))
        End Function
        Friend Function GetIncomeTaxExemptionTypes(ByVal ClusterCode As String) As Linq.IQueryable(Of IncomeTaxExemptionType)

            ' Only ClusterCode narrows this query, so every type in the cluster is returned
            ' whatever the property.
            Return (From ExemptionType In New IncomeTaxExemptionTypePrst(DataContext).GetAll() _
                     Where ExemptionType.ClusterCode = ClusterCode)
        End Function
        ''' <summary>
        ''' Unlike exemption types, salary and personal exemptions must match both the cluster and
        ''' the property.
        ''' </summary>
        Friend Function GetIncomeTaxSalaryExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As Linq.IQueryable(Of IncomeTaxSalaryExemption)

            Return (From SalaryExemption In New IncomeTaxSalaryExemptionPrst(DataContext).GetAll _
                     Where SalaryExemption.ClusterCode = ClusterCode AndAlso SalaryExemption.PropertyCode = PropertyCode)
        End Function

        Friend Function GetIncomeTaxPersonalExemptions(ByVal ClusterCode As String, ByVal PropertyCode As String) As Linq.IQueryable(Of IncomeTaxPersonalExemption)

            Return (From PersonalExemption In New IncomeTaxPersonalExemptionPrst(DataContext).GetAll _
                     Where PersonalExemption.ClusterCode = ClusterCode AndAlso PersonalExemption.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' A missing MaximumCount means no cap on how many dependents count; a missing
        ''' MaximumExemptionAmount leaves the result at the Decimal default of zero.
        ''' </summary>
        Private Function GetMaxExemptionAmountByDependentCount(ByVal MaximumCount As Integer?, ByVal MaximumExemptionAmount As Decimal?, ByVal ActualDependentsCount As Integer) As Decimal
            Dim MaxExemptionAmount As Decimal
            If MaximumCount Is Nothing AndAlso MaximumExemptionAmount IsNot Nothing Then
                ' Uncapped case: 5 dependents at 100 each gives 500.
                MaxExemptionAmount = ActualDependentsCount * MaximumExemptionAmount
            ElseIf MaximumCount IsNot Nothing AndAlso MaximumExemptionAmount IsNot Nothing Then
                ' Capped case: with a maximum of 3 at 100 each, 2 dependents give 200 and 5
                ' dependents are held to 300.
                If ActualDependentsCount <= MaximumCount Then
                    MaxExemptionAmount = ActualDependentsCount * MaximumExemptionAmount
                Else
                    MaxExemptionAmount = MaximumCount * MaximumExemptionAmount
                End If
            End If
            Return MaxExemptionAmount
        End Function
        Private Function GetIncomeTaxAllowanceExemptionsForDependants(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                                      ByVal AllowanceCode As String, _
                                                                      ByVal EmplloyeeDependants As List(Of EmployeeDependant)) As Linq.IQueryable(Of IncomeTaxFamilyExemption)
            ' The codes are copied into plain lists so Contains on them can become an IN filter
            ' when EF runs the query.
            Dim DependantTypeCodes As List(Of String) = (From dpn In EmplloyeeDependants Select dpn.DependantTypeCode).ToList()
            Dim DependantRelationCodes As List(Of String) = (From dpn In EmplloyeeDependants Select dpn.RelationCode).ToList()
            ' An exemption matches if its non-empty dependant type code or non-empty relation code
            ' belongs to any dependant, so an empty dependant list matches none. Results are
            ' ordered by RuleNumber for the caller.
            Return (From Exemption In GetIncomeTaxFamilyExemptions(ClusterCode, PropertyCode) _
                    Where Exemption.AllowanceCode = AllowanceCode AndAlso _
                    ((Not String.IsNullOrEmpty(Exemption.DependantTypeCode) AndAlso DependantTypeCodes.Contains(Exemption.DependantTypeCode)) OrElse _
                    (Not String.IsNullOrEmpty(Exemption.DependantRelationCode) AndAlso DependantRelationCodes.Contains(Exemption.DependantRelationCode))) _
                    Order By Exemption.RuleNumber _
                    )

        End Function

        Private Sub CalculateCurrentEmployeeLoanDeduction(ByVal Employee As Employee, ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal PayrollMonth As PayrollMonth, ByVal Commit As Boolean)
            Try
                ' When the SuspnededEmployee flag is set, no installment is deducted for this
                ' payroll.
                If SuspnededEmployee Then Exit Sub
                ' The loans are loaded into a list first, so the queries are finished before any
                ' installment is processed.
                Dim EmployeeLoans = Me.GetActiveUnpaidEmployeeLoans(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber).ToList
                For Each Loan In EmployeeLoans
                    ' Every installment whose month and year equal the payroll month is deducted.
                    Dim LoanInstallmentsDue = (From LoanInstallment In Loan.LoanInstallments _
                                               Let InstallmentMonth = LoanInstallment.InstallmentDate.Month _
                                               Where InstallmentMonth = PayrollMonth.Month AndAlso LoanInstallment.InstallmentDate.Year = PayrollMonth.FirstDate.Year _
                                               Select LoanInstallment).ToList()
                    ' Each due installment is processed on its own, so two installments dated in
                    ' the same month are both deducted. Commit is passed through unchanged.
                    For Each LoanInstallmentToPay In LoanInstallmentsDue
                        ProcessLoanInstallmentDeductedFromSalary(Employee, EmployeeMonthlyPayroll, PayrollMonth, LoanInstallmentToPay, Commit)
                    Next

                Next
            Catch ex As Exception
                ' Only the inner exception's message, or the outer one's if there is none, is
                ' carried into the new exception, together with the lexicon text for this step.
                Throw New PayrollCalculationException(New AnonymousTypes.SystemLexicon("CalculateCurrentEmployeeLoanDeduction").LexiconValue, If(ex.InnerException IsNot Nothing, ex.InnerException.Message, ex.Message))
            End Try
        End Sub

    End Class
End Namespace
