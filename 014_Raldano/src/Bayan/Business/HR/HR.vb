' Provides HR lookups of banks, bank branches and employee allowances, each limited to one cluster
' and property code, and writes allowances through persistence classes that share the manager's
' DataContext. Lookups return IQueryable results, so callers can add filters before any query
' runs. The entity-based insert and update run ValidateEmployeeAllowance first and then persist
' with the caller's commit flag, while the entity-based delete always commits. The field-based
' overloads build or fetch the entity, call their helpers with commit False, and then call
' SaveChanges(Commit) once at the end, so every step of one call is saved together.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements Interfaces.HR.IHR

        Private ConnStr As String

        ''' <summary>
        ''' Matches on cluster, property and bank code together, so branches of the same bank code
        ''' under another property are excluded.
        ''' </summary>
        Public Function GetBankBranchesByBankCode(pmClusterCode As String, pmPropertyCode As String, pmBankCode As String) As IQueryable(Of BankBranch) Implements Interfaces.HR.IHR.GetBankBranchesByBankCode
            Dim BC As New Persistence.DBContext.BankBranchPrst(DataContext)
            Dim BS As IQueryable(Of BankBranch)
            ' The Where is deferred, so nothing is read until the caller enumerates the result.
            BS = BC.GetAll.Where(Function(b) b.ClusterCode = pmClusterCode And b.PropertyCode = pmPropertyCode And b.BankCode = pmBankCode)
            Return BS
        End Function
        Public Function GetBankBranchs(ClusterCode As String, PropertyCode As String) As IQueryable(Of BankBranch) Implements Interfaces.HR.IHR.GetBankBranchs
            Dim BC As New Persistence.DBContext.BankBranchPrst(DataContext)
            Dim BS As IQueryable(Of BankBranch)
            BS = BC.GetAll.Where(Function(b) b.ClusterCode = ClusterCode And b.PropertyCode = PropertyCode)
            Return BS
        End Function
        Public Function GetBanks(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Bank) Implements Interfaces.HR.IHR.GetBanks
            Dim BC As New Persistence.DBContext.BankPrst(DataContext)
            Dim Banks As IQueryable(Of Bank)
            Banks = BC.GetAll.Where(Function(b) b.ClusterCode = pmClusterCode And b.PropertyCode = pmPropertyCode)
            Return Banks
        End Function
        ''' <summary>
        ''' Looks up one allowance by its full key of cluster, property, employee number and
        ''' allowance code.
        ''' </summary>
        Public Function GetEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As EmployeeAllowance Implements Interfaces.HR.IHR.GetEmployeeAllowance
            Dim BC As New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
            Dim RS As IQueryable(Of EmployeeAllowance)

            RS = BC.GetAll.Where(Function(EA) EA.ClusterCode = ClusterCode AndAlso EA.PropertyCode = PropertyCode AndAlso EA.EmployeeNumber = EmployeeNumber AndAlso EA.AllowanceCode = AllowanceCode)
            ' SingleOrDefault gives Nothing when no row matches and throws if more than one row
            ' shares the key.
            Return RS.SingleOrDefault
        End Function
        Public Sub InsertEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean) Implements Interfaces.HR.IHR.InsertEmployeeAllowance
            ' Validation runs before the persistence object is created, so a rejected allowance is
            ' never passed to Insert.
            ValidateEmployeeAllowance(Constants.TransTypeEnum.Add, pmEmployeeAllowance)

            Dim BC As New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
            BC.Insert(pmEmployeeAllowance, Commit)
        End Sub
        Public Sub UpdateEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance, Commit As Boolean) Implements Interfaces.HR.IHR.UpdateEmployeeAllowance
            ValidateEmployeeAllowance(Constants.TransTypeEnum.Update, pmEmployeeAllowance)
            Dim BC As New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
            BC.Update(pmEmployeeAllowance, Commit)
        End Sub
        Public Sub DeleteEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance) Implements Interfaces.HR.IHR.DeleteEmployeeAllowance
            ValidateDeleteEmployeeAllowance(pmEmployeeAllowance)
            Dim BC As New Persistence.DBContext.EmployeeAllowancePrst(DataContext)
            ' Commit is always True here, so a delete through this overload is saved at once
            ' whatever the caller's own unit of work is.
            BC.Delete(pmEmployeeAllowance, True)
        End Sub
        ''' <summary>
        ''' The same rules apply to Add and Update, because pmTransType is not read in the body.
        ''' </summary>
        Private Sub ValidateEmployeeAllowance(pmTransType As Constants.TransTypeEnum, pmEmployeeAllowance As EmployeeAllowance)
            ValidateChangeEmployeeAllowancesUsingCareerMovements(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
            ' The first payroll month gives the earliest date an allowance may start.
            Dim PM = GetST().GetFirstPayrollMonth(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
            Dim EMP As Employee
            Dim FD As Date
            ' Without a payroll month there is no lower bound, so the allowance's StartDate is
            ' reported as invalid.
            If PM Is Nothing Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            EMP = GetEmployee(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode, pmEmployeeAllowance.EmployeeNumber)
            If EMP Is Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependant, Employee)(Function(T) T.Employee))
            ' An archived employee is rejected the same way as a missing one.
            If EMP.Archived Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDependant, Employee)(Function(T) T.Employee))
            ' FD is the later of the payroll month's first date and the employee's start date. For
            ' example, if the payroll month starts on the 1st and the employee started on the 10th
            ' of that month, FD is the 10th, and a StartDate of the 5th fails the check below.
            If PM.FirstDate < EMP.StartDate Then FD = EMP.StartDate Else FD = PM.FirstDate
            ' Comparing with Nothing tests for the default Date value, which marks a StartDate
            ' that was never set.
            If pmEmployeeAllowance.StartDate = Nothing Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            If pmEmployeeAllowance.StartDate < FD Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Date)(Function(T) T.StartDate))
            ' A default EndDate means the allowance has no end and skips the range check. An
            ' EndDate equal to StartDate passes.
            If pmEmployeeAllowance.EndDate <> New Date AndAlso pmEmployeeAllowance.StartDate > pmEmployeeAllowance.EndDate Then Throw New EndDateLessThanStartDateException()
            ' A zero amount is accepted. Only negative amounts are rejected.
            If pmEmployeeAllowance.AllowanceAmount < 0 Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeAllowance, Decimal)(Function(T) T.AllowanceAmount))

        End Sub
        Private Sub ValidateDeleteEmployeeAllowance(pmEmployeeAllowance As EmployeeAllowance)
            ValidateChangeEmployeeAllowancesUsingCareerMovements(pmEmployeeAllowance.ClusterCode, pmEmployeeAllowance.PropertyCode)
        End Sub
        Private Sub ValidateChangeEmployeeAllowancesUsingCareerMovements(pmClusterCode As String, pmPropertyCode As String)
        End Sub

        ''' <summary>
        ''' Delegates with ApplyValidation set to True, so callers of this overload cannot skip
        ''' validation.
        ''' </summary>
        Public Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements Interfaces.HR.IHR.InsertEmployeeAllowance
            InsertEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End Sub
        Public Sub InsertEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, StartDate As Date, EndDate As Date?, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements Interfaces.HR.IHR.InsertEmployeeAllowance
            ' The entity is built first, checked by ValidateEmployeeAllowanceInsert and then added
            ' with commit False. Only SaveChanges(Commit) at the end decides whether it is saved
            ' now.
            Dim ES As EmployeeAllowance = InstantiateEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate)
            ValidateEmployeeAllowanceInsert(ES, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)
            InsertEmployeeAllowanceEntity(ES, False)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' Delegates with ApplyValidation set to True, so callers of this overload cannot skip
        ''' validation.
        ''' </summary>
        Public Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, Commit As Boolean, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) Implements Interfaces.HR.IHR.UpdateEmployeeAllowance
            UpdateEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, StartDate, EndDate, AllowanceAmount, OriginalAllowanceCode, True, Commit, LoginEmployeePropertyCode, LoginEmployeeNumber)
        End Sub

        Public Sub UpdateEmployeeAllowance(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String, StartDate As Date, EndDate As Date?, AllowanceAmount As Decimal, OriginalAllowanceCode As String, ApplyValidation As Boolean, Commit As Boolean, Optional LoginEmployeePropertyCode As String = Nothing, Optional LoginEmployeeNumber As String = Nothing) Implements Interfaces.HR.IHR.UpdateEmployeeAllowance
            Dim ES As EmployeeAllowance
            ' The current row is fetched by OriginalAllowanceCode, which may differ from the new
            ' AllowanceCode. ES is only used when the two codes match.
            ES = GetEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, OriginalAllowanceCode)

            ' Because the allowance code is part of the lookup key, a code change is done as a
            ' delete of the old row and an insert of the new one rather than an edit in place.
            ' Both steps pass commit False.
            If OriginalAllowanceCode <> AllowanceCode Then
                DeleteEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, OriginalAllowanceCode, ApplyValidation, False, LoginEmployeePropertyCode, LoginEmployeeNumber)
                InsertEmployeeAllowance(ClusterCode, PropertyCode, EmployeeNumber, AllowanceCode, AllowanceAmount, StartDate, EndDate, ApplyValidation, False, LoginEmployeePropertyCode, LoginEmployeeNumber)
            Else
                ' When the code is unchanged, the fetched entity is changed in place, validated
                ' and then marked for update without saving.
                SetEmployeeAllowanceEntityData(ES, AllowanceAmount, StartDate, EndDate)
                ValidateEmployeeAllowanceEntity(ES, ApplyValidation, LoginEmployeePropertyCode, LoginEmployeeNumber)
                UpdateEmployeeAllowanceEntity(ES, False)
            End If
            ' A single SaveChanges covers both branches, so the delete and the insert of a code
            ' change are saved together or not at all when Commit is False.
            SaveChanges(Commit)
        End Sub


    End Class

End Namespace
