' Builds the list of recurring deductions an employee has for a payroll month by combining
' deductions stored on the employee's profile with deductions defined at property level. The
' month-based function resolves the payroll month's first and last dates, collects the profile
' deductions, then appends property deductions fetched for that date range. A separate routine
' merges one property deduction into a running list keyed by deduction code: it either adds a new
' entry or adds its amount to an existing one. It tracks which dependants are already covered
' through a comma-separated list of dependant numbers.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Daltedex.Interfaces.PR
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Base
Imports System.Transactions

Namespace Daltedex.Business.PR
    Partial Public Class PR : Inherits BusinessManagerBase : Implements IPR

#Region "Modify Payroll Element"

#Region "Employee Deduction"

#End Region

#End Region

#Region "Payroll Element Create View"


#Region "Employee Deduction"
    ''' <summary>
    ''' Profile deductions come first and property deductions are appended after them; entries from
    ''' the two sources are not merged by deduction code here.
    ''' </summary>
    Private Function GetEmployeeRecurringDeductionsViewByPayrollMonth(ByVal ClusterCode As String, _
                                                                      ByVal PropertyCode As String, _
                                                                      ByVal EmployeeNumber As String, _
                                                                      ByVal PayMonth As String, _
                                                                      ByVal IgnoreDateRange As Boolean, _
                                                                      ByVal EmployeeUnitID As Integer, _
                                                                      ByVal EmployeeOccupationCode As String, _
                                                                      ByVal EmployeeGradeCode As String) As List(Of EmployeeRecurringDeduction)

        Dim NewPayrollMonth As PayrollMonth = GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        Dim FirstDate As Date
        Dim LastDate As Date
        ' The payroll month must exist before any deductions are read; otherwise
        ' PayrollMonthIsNotExist is thrown and nothing is returned.
        If Not NewPayrollMonth Is Nothing Then
            FirstDate = NewPayrollMonth.FirstDate
            LastDate = NewPayrollMonth.LastDate
        Else
            Throw New PayrollMonthIsNotExist
        End If

        Dim Result As New List(Of EmployeeRecurringDeduction)
        ' The returned profile list replaces the empty list created above, and AddRange then
        ' appends to that same list.
        Result = Me.GetEmployeeProfileDeductions(ClusterCode, PropertyCode, EmployeeNumber)
        Result.AddRange(Me.GetEmployeePropertyDeductions(ClusterCode, PropertyCode, EmployeeNumber, PayMonth, IgnoreDateRange, EmployeeUnitID, EmployeeOccupationCode, EmployeeGradeCode, FirstDate, LastDate))
        Return Result
    End Function

    ''' <summary>
    ''' Get Employee Profile Reccuring Deductions By employee number.
    ''' </summary>
    Private Function GetEmployeeProfileDeductions(ByVal ClusterCode As String, _
                                                  ByVal PropertyCode As String, _
                                                  ByVal EmployeeNumber As String) _
    As List(Of EmployeeRecurringDeduction)
        Dim DeductionList As IQueryable(Of EmployeeDeduction) = GetEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber)
        ' Cluster, property and employee come from the parameters; each stored deduction supplies
        ' only its code and amount, so dependant fields keep their defaults.
        Dim Result As IQueryable(Of EmployeeRecurringDeduction) = From Deduction In DeductionList _
                                Select New EmployeeRecurringDeduction With {.ClusterCode = ClusterCode, _
                                                                            .PropertyCode = PropertyCode, _
                                                                            .EmployeeNumber = EmployeeNumber, _
                                                                            .DeductionCode = Deduction.DeductionCode, _
                                                                            .DeductionAmount = Deduction.DeductionAmount}

        Return Result.ToList

    End Function

    ''' <summary>
    ''' To create Employee Property Reccuring Deduction View.
    ''' </summary>
    Private Sub CreateEmployeePropertyDeductionsView(ByRef EmployeeRecurringDeductions As List(Of EmployeeRecurringDeduction), _
                                                     ByVal PropertyDeduction As PropertyDeduction, _
                                                     ByVal EmployeeNumber As String, _
                                                     ByVal IncludedEmployeeDependants As List(Of EmployeeDependant), _
                                                     ByRef DependantCount As Integer, _
                                                     ByVal DeductionFactor As Decimal, _
                                                     ByVal CurrentBasicSalary As Decimal, _
                                                     ByVal CurrencyRoundingDecimal As Integer, _
                                                     ByVal MasterCurrencyExchangeRate As Decimal, _
                                                     ByVal EmployeeCurrencyExchangeRate As Decimal)
        Dim DeductionItem As EmployeeRecurringDeduction

        'if the basic salary is changed the deduction part need to be replace by the new vlaue
        Dim DeductionAmount As Decimal
        ' A percent-of-basic deduction is a percentage of the current basic salary, e.g. factor 1,
        ' amount 10, salary 5000 gives 1*10*0.01*5000 = 500; this branch applies no exchange rate,
        ' while the fixed branch below scales by the master-to-employee rate ratio, e.g. factor 2,
        ' amount 50, rates 1 and 0.5 give 100*2 = 200.
        If PropertyDeduction.PercentOfBasic = True Then
            DeductionAmount = Convert.ToDouble((DeductionFactor * PropertyDeduction.DeductionAmount)) * 0.01 * Convert.ToDouble(CurrentBasicSalary)
        Else
            DeductionAmount = ((DeductionFactor * PropertyDeduction.DeductionAmount) * (MasterCurrencyExchangeRate / EmployeeCurrencyExchangeRate))
        End If
        ' Each contribution is rounded to the currency's decimals before merging, so repeated
        ' merges add already-rounded amounts; Decimal Math.Round rounds midpoints to even.
        DeductionAmount = Math.Round(DeductionAmount, CurrencyRoundingDecimal)
        ' Find returns the first entry with the same deduction code, which decides between adding
        ' a new entry and accumulating into the existing one.
        DeductionItem = EmployeeRecurringDeductions.Find(Function(c) c.DeductionCode = PropertyDeduction.DeductionCode)

        ' For a new code every passed dependant is included and DependantCount, passed ByRef, is
        ' set to their count so the caller sees it.
        If DeductionItem Is Nothing Then
            Dim strIncludedDependants As String = Nothing
            For Each Dependant In IncludedEmployeeDependants
                If String.IsNullOrEmpty(strIncludedDependants) Then
                    strIncludedDependants = Dependant.DependantNumber
                Else
                    strIncludedDependants = strIncludedDependants & "," & Dependant.DependantNumber
                End If
            Next

            DependantCount = IncludedEmployeeDependants.Count

            EmployeeRecurringDeductions.Add(New EmployeeRecurringDeduction _
                                            With {.ClusterCode = PropertyDeduction.ClusterCode, _
                                                  .PropertyCode = PropertyDeduction.PropertyCode, _
                                                  .EmployeeNumber = EmployeeNumber, _
                                                  .DeductionCode = PropertyDeduction.DeductionCode, _
                                                  .DeductionAmount = DeductionAmount, _
                                                  .DependantCount = DependantCount, _
                                                  .IncludedDependants = strIncludedDependants, _
                                                  .IsSchoolingAllowance = Not String.IsNullOrEmpty(PropertyDeduction.SchoolTypeCode)})

        Else
            ' For an existing code only dependants not already listed are added, e.g. existing
            ' "D1,D2" with incoming D2 and D3 gives "D1,D2,D3" and a DependantCount of 1.
            Dim EmployeeIncludedDependants As String = Nothing
            If Not IncludedEmployeeDependants Is Nothing AndAlso _
            IncludedEmployeeDependants.Count > 0 Then

                ' Splitting an empty string yields one empty element, so when the entry has no
                ' listed dependants no incoming dependant is filtered out.
                Dim ExcludedDependantList As String() = "".Split(",")
                If Not String.IsNullOrEmpty(DeductionItem.IncludedDependants) Then
                    ExcludedDependantList = DeductionItem.IncludedDependants.Split(",")
                End If

                EmployeeIncludedDependants = DeductionItem.IncludedDependants

                If Not IncludedEmployeeDependants Is Nothing Then

                    IncludedEmployeeDependants = IncludedEmployeeDependants.AsEnumerable.Where(Function(c) (Not ExcludedDependantList.Contains(c.DependantNumber))).ToList

                    For Each Dependant In IncludedEmployeeDependants
                        If String.IsNullOrEmpty(EmployeeIncludedDependants) Then
                            EmployeeIncludedDependants = Dependant.DependantNumber
                        Else
                            EmployeeIncludedDependants = EmployeeIncludedDependants & "," & Dependant.DependantNumber
                        End If
                    Next

                    DependantCount = IncludedEmployeeDependants.Count

                End If
            End If

            ' The amount is always added; if no dependants were passed, DependantCount is not
            ' reassigned, so the value the caller passed in is added to the count.
            With DeductionItem
                .DeductionAmount += DeductionAmount
                .DependantCount += DependantCount
                ' The stored dependant list is kept unchanged when no new dependant numbers were
                ' produced.
                .IncludedDependants = If(String.IsNullOrEmpty(EmployeeIncludedDependants), .IncludedDependants, EmployeeIncludedDependants)
            End With
        End If

    End Sub
#End Region

#End Region

End Class
End Namespace
