' Reads an employee's taxable allowances into flat view rows and writes back the employee's
' income-tax profile: the tax flags, the fixed tax amount, student status, allowance exemptions
' and special exemptions. UpdateEmployeeProfileIncomeTaxDetails loads the employee through the HR
' manager and sets its scalar fields. It then hands the same entity to helpers for dependants,
' allowances and special exemptions, validates the result and saves once through the shared
' DataContext. The helpers are called with Commit set to False, so their changes are written by
' that final SaveChanges. Validation rejects blocked employees, negative fixed amounts, and
' dependants marked both student and unemployed.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Utilities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Delegates = Raldano.Bayan.Entities.Utilities.Delegates
Imports ProfileFile = Raldano.Bayan.Entities.Extensions.Views.Payroll.EmployeeProfile
Imports IPR = Raldano.Bayan.Interfaces.PR
Imports Raldano.Core.Framework.Persistence
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data
Imports Raldano.Core.Framework.Filtering.Expressions
Imports Raldano.Core.Framework.Filtering
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence
Imports System.Transactions
Imports Raldano.Bayan.Entities.Utilities.Enumerations
Imports Raldano.Bayan.Entities.Utilities.Enumerations.Catalogs
Imports Raldano.Core.Patterns.Functional
Imports Raldano.Core

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements IPR.IPR

#Region "Employee"

    ''' <summary>
    ''' Passes the Commit flag straight to the employee persistence object, which is built over the
    ''' same DataContext as the rest of this class.
    ''' </summary>
    Private Sub UpdateEmployee(ByRef Employee As Raldano.Bayan.Entities.Employee, ByVal Commit As Boolean)
        Dim hPersistence As New Raldano.Bayan.Persistence.DBContext.EmployeePrst(DataContext)
        hPersistence.Update(Employee, Commit)
    End Sub

#End Region

#Region "View"

#Region "Income Tax"

    ''' <summary>
    ''' Get allowances for tax exmption
    ''' </summary>
    Public Function GetEmployeeAllowancesForTaxExmption(ByVal ClusterCode As String,
                                                        ByVal PropertyCode As String,
                                                        ByVal EmployeeNumber As String) As List(Of ProfileFile.AllowanceIncomeTaxDetails) Implements IPR.IPR.GetEmployeeAllowancesForTaxExmption
        ' Only allowances whose Allowance is marked Taxable produce a row, so a list of untaxed
        ' allowances comes back empty. Cluster, property and employee number in each row are
        ' copied from the arguments, not from the allowance record.
        Return (From A In GetEmployeeAllowances(ClusterCode, PropertyCode, EmployeeNumber)
                Where A.Allowance.Taxable = True
                Select New ProfileFile.AllowanceIncomeTaxDetails With
                                {.ClusterCode = ClusterCode,
                                 .PropertyCode = PropertyCode,
                                 .EmployeeNumber = EmployeeNumber,
                                 .EmployeeShortName = A.Employee.EmployeeShortName,
                                 .EmployeeShortNameAlternate = A.Employee.EmployeeShortNameAlternate,
                                 .EmployeeStandardName = A.Employee.EmployeeStandardName,
                                 .EmployeeStandardNameAlternate = A.Employee.EmployeeStandardNameAlternate,
                                 .EmployeeFullName = A.Employee.EmployeeFullName,
                                 .EmployeeFullNameAlternate = A.Employee.EmployeeFullNameAlternate,
                                 .AllowanceCode = A.AllowanceCode,
                                 .AllowanceName = A.Allowance.AllowanceName,
                                 .AllowanceNameAlternate = A.Allowance.AllowanceNameAlternate,
                                 .TaxExemption = A.TaxExemptionAmount,
                                 .AllowanceAmount = A.AllowanceAmount
                                }).ToList()
    End Function

    ''' <summary>
    ''' Steps run in a fixed order: scalar fields first, then the child collections, then validation
    ''' of the changed employee, then one SaveChanges. If any helper or the validation throws,
    ''' UpdateEmployee and SaveChanges are not reached.
    ''' </summary>
    Public Sub UpdateEmployeeProfileIncomeTaxDetails(ByVal EmployeeIncomeTaxDetails As ProfileFile.IncomeTaxDetails) Implements IPR.IPR.UpdateEmployeeProfileIncomeTaxDetails
        Dim hEmployee = GetHR().GetEmployee(EmployeeIncomeTaxDetails.ClusterCode, EmployeeIncomeTaxDetails.PropertyCode, EmployeeIncomeTaxDetails.EmployeeNumber)
        hEmployee.ReturnIncomeTax = EmployeeIncomeTaxDetails.ReturnIncomeTax
        hEmployee.DeductIncomeTax = EmployeeIncomeTaxDetails.DeductIncomeTax
        ' Turning fixed tax off also clears the amount to Nothing, so no old amount stays stored.
        ' Turning it on copies the amount as given, which may itself be Nothing.
        If EmployeeIncomeTaxDetails.FixedIncomeTax = False Then
            hEmployee.FixedIncomeTaxAmount = Nothing
            hEmployee.FixedIncomeTax = False
        Else
            hEmployee.FixedIncomeTaxAmount = EmployeeIncomeTaxDetails.FixedIncomeTaxAmount
            hEmployee.FixedIncomeTax = True
        End If
        hEmployee.Student = EmployeeIncomeTaxDetails.Student
        ' Each helper changes entities tracked by the shared DataContext or the employee's own
        ' collections, so nothing is written until SaveChanges below.
        UpdateEmployeeDependantsIncomeDetailsView(EmployeeIncomeTaxDetails, hEmployee, False)
        UpdateEmployeeAllowancesIncomeDetailsView(EmployeeIncomeTaxDetails, hEmployee, False)
        UpdateEmployeeSpecialExemptionView(EmployeeIncomeTaxDetails, hEmployee, False)
        ValidateUpdateEmployeeProfileIncomeTaxDetails(hEmployee)
        UpdateEmployee(hEmployee, False)
        DataContext.SaveChanges()
    End Sub

    Public Sub UpdateEmployeeAllowanceIncomTaxDetails(ByVal ClusterCode As String,
                                                             ByVal PropertyCode As String,
                                                             ByVal EmployeeNumber As String,
                                                             ByVal AllowanceCode As String,
                                                             ByVal TaxExemptionAmount As Decimal?,
                                                              ByVal Commit As Boolean)
        ' An unknown allowance code throws InvalidValueException naming the AllowanceCode
        ' property, which aborts the caller's whole profile update.
        Dim hEmployeeAllowance = GetEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode)
        If hEmployeeAllowance Is Nothing Then
            Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of Entities.EmployeeAllowance, String)(Function(T) T.AllowanceCode))
        End If
        ' Nothing is accepted and clears the exemption. The whole allowance is then validated
        ' before it is handed to persistence.
        hEmployeeAllowance.TaxExemptionAmount = TaxExemptionAmount
        ValidateEmployeeAllowance(hEmployeeAllowance)
        Dim hPersistenceEmployeeAllowance As New Raldano.Bayan.Persistence.DBContext.EmployeeAllowancePrst(DataContext)
        hPersistenceEmployeeAllowance.Update(hEmployeeAllowance, Commit)
    End Sub

    Private Sub ValidateUpdateEmployeeProfileIncomeTaxDetails(ByVal Employee As Raldano.Bayan.Entities.Employee)
        ' A blocked employee cannot have tax details changed, whatever the other values are.
        If GetST.EmployeeIsBlocked(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) = True Then
            Throw New Entities.Extensions.EmployeeIsBlockedException()
        End If
        ' The sign is checked only when fixed tax is on and an amount is present: -5 throws, while
        ' 0 and Nothing pass.
        If Employee.FixedIncomeTax = True AndAlso Employee.FixedIncomeTaxAmount IsNot Nothing Then
            If Employee.FixedIncomeTaxAmount Is Nothing = False AndAlso Employee.FixedIncomeTaxAmount < 0 Then
                Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of Entities.Employee, Nullable(Of [Decimal]))(Function(T) T.FixedIncomeTaxAmount))
            End If
        End If
    End Sub

    Private Sub ValidateUpdateEmployeeDependantIncomeTax(ByVal EmployeeDependant As Raldano.Bayan.Entities.EmployeeDependant)
        If GetST.EmployeeIsBlocked(EmployeeDependant.ClusterCode, EmployeeDependant.PropertyCode, EmployeeDependant.EmployeeNumber) = True Then
            Throw New Entities.Extensions.EmployeeIsBlockedException()
        End If
        ' A dependant cannot be flagged both student and unemployed. The error names the
        ' Unemployed property.
        If EmployeeDependant.Student = True AndAlso EmployeeDependant.Unemployed = True Then
            Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDependant, Boolean)(Function(T) T.Unemployed))
        End If
    End Sub

    ''' <summary>
    ''' Brings the employee's special exemptions in line with the view by exemption ID. Take
    ''' existing IDs 1 and 2 and a view with 2 and 3: ID 2 gets the view amount, 3 is added and 1 is
    ''' removed. A Nothing view leaves the collection untouched, while an empty view removes every
    ''' row.
    ''' </summary>
    Private Sub UpdateEmployeeSpecialExemptionView(ByVal EmployeeIncomeTaxDetails As ProfileFile.IncomeTaxDetails, ByVal Employee As Raldano.Bayan.Entities.Employee, ByVal Commit As Boolean)
        Dim hEmployeeIncomeTaxSpecialExemptions As New List(Of EmployeeIncomeTaxSpecialExemption)
        ' The snapshot is taken before any adds, so the removal loop sees only rows that existed
        ' on entry. It also iterates safely while the live collection shrinks.
        hEmployeeIncomeTaxSpecialExemptions = Employee.EmployeeIncomeTaxSpecialExemptions.ToList
        Dim hEmployeeIncomeTaxSpecialExemption As EmployeeIncomeTaxSpecialExemption

        If EmployeeIncomeTaxDetails.SpecialExemptionsView IsNot Nothing Then
            For Each vSpecialExemption In EmployeeIncomeTaxDetails.SpecialExemptionsView
                If hEmployeeIncomeTaxSpecialExemptions.Any(Function(T) T.ExemptionID = vSpecialExemption.ExemptionID) = False Then
                    ' New rows take their key fields from the view item, not from the employee.
                    hEmployeeIncomeTaxSpecialExemption = New EmployeeIncomeTaxSpecialExemption With {.ClusterCode = vSpecialExemption.ClusterCode, .PropertyCode = vSpecialExemption.PropertyCode, .EmployeeNumber = vSpecialExemption.EmployeeNumber, .ExemptionID = vSpecialExemption.ExemptionID, .ExemptionAmount = vSpecialExemption.ExemptionAmount}
                    Employee.EmployeeIncomeTaxSpecialExemptions.Add(hEmployeeIncomeTaxSpecialExemption)
                    Continue For
                End If
                ' SingleOrDefault throws if two stored rows share the same exemption ID.
                Employee.EmployeeIncomeTaxSpecialExemptions.Where(Function(T) T.ExemptionID = vSpecialExemption.ExemptionID).SingleOrDefault.ExemptionAmount = vSpecialExemption.ExemptionAmount
            Next
            ' This loop walks the snapshot rather than the live collection, because Remove changes
            ' the live one during the loop.
            For Each HR As EmployeeIncomeTaxSpecialExemption In hEmployeeIncomeTaxSpecialExemptions
                If EmployeeIncomeTaxDetails.SpecialExemptionsView.Any(Function(T) T.ExemptionID = HR.ExemptionID) = False Then
                    Employee.EmployeeIncomeTaxSpecialExemptions.Remove(Employee.EmployeeIncomeTaxSpecialExemptions.Where(Function(T) T.ExemptionID = HR.ExemptionID).SingleOrDefault)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A Nothing view leaves allowances unchanged. Each row goes through the single-allowance
    ''' update with Commit False, so a row with an unknown allowance code throws and stops the whole
    ''' profile save.
    ''' </summary>
    Private Sub UpdateEmployeeAllowancesIncomeDetailsView(ByVal EmployeeIncomeTaxDetails As ProfileFile.IncomeTaxDetails, ByVal Employee As Raldano.Bayan.Entities.Employee, ByVal Commit As Boolean)
        If EmployeeIncomeTaxDetails.AllowancesIncomeDetailsView IsNot Nothing Then
            For Each vAllowanceIncomeTaxDetails In EmployeeIncomeTaxDetails.AllowancesIncomeDetailsView
                UpdateEmployeeAllowanceIncomTaxDetails(vAllowanceIncomeTaxDetails.ClusterCode, vAllowanceIncomeTaxDetails.PropertyCode, vAllowanceIncomeTaxDetails.EmployeeNumber, vAllowanceIncomeTaxDetails.AllowanceCode, vAllowanceIncomeTaxDetails.TaxExemption, False)
            Next
        End If
    End Sub

#End Region

#End Region

End Class
End Namespace
