' Reads, adds, changes and removes monthly payroll allowance rows for one cluster and property,
' and groups them into allowance sheet rows. The query methods stack filters: cluster and property
' first, then pay month, then employee or the full key of pay month, for-month, allowance code and
' employee. The single-row lookup serves the update, the delete and the duplicate check. Writes
' round the amount, validate, hand the entity to the persistence object without saving, and leave
' the save to SaveChanges(Commit). The delete instead passes Commit straight to Delete. The
' casual-sheet and casual off-day members forward their arguments unchanged to GetST().
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Sheets = Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR
#Region "Monthly Payroll Allowance"
        ''' <summary>
        ''' Returns a deferred query, so every later Where in this file is added to the store query
        ''' and nothing runs until the result is enumerated.
        ''' </summary>
        Public Function GetMonthlyPayrollAllowances(ClusterCode As String, PropertyCode As String) As IQueryable(Of MonthlyPayrollAllowance) Implements IPR.GetMonthlyPayrollAllowances
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            Dim Result = AllowancePrst.GetAll
            Result = Result.Where(Function(MonthlyPayroll) MonthlyPayroll.ClusterCode = ClusterCode AndAlso MonthlyPayroll.PropertyCode = PropertyCode)
            Return Result
        End Function

        ''' <summary>
        ''' SingleOrDefault gives Nothing when no row matches and throws when more than one does, so
        ''' the six values are treated as a unique key.
        ''' </summary>
        Public Function GetMonthlyPayrollAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, AllowanceCode As String, EmployeeNumber As String) As MonthlyPayrollAllowance Implements IPR.GetMonthlyPayrollAllowance
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth)
            Query = Query.Where(Function(Allowance) Allowance.ForMonth = ForMonth AndAlso Allowance.AllowanceCode = AllowanceCode AndAlso Allowance.EmployeeNumber = EmployeeNumber)
            Return Query.SingleOrDefault
        End Function

        ''' <summary>
        ''' Private overload told apart from the public one only by the extra PayMonth argument; it
        ''' adds the pay-month filter to the cluster and property query.
        ''' </summary>
        Private Function GetMonthlyPayrollAllowances(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of MonthlyPayrollAllowance)
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode)
            Query = Query.Where(Function(Allowance) Allowance.PayMonth = PayMonth)
            Return Query
        End Function

        ''' <summary>
        ''' Narrows the pay-month query to one employee and returns it still unexecuted.
        ''' </summary>
        Private Function GetMonthlyPayrollAllowancesByEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of MonthlyPayrollAllowance)
            Dim Query = GetMonthlyPayrollAllowances(ClusterCode, PropertyCode, PayMonth)
            Query = Query.Where(Function(Allowance) Allowance.EmployeeNumber = EmployeeNumber)
            Return Query
        End Function

        ''' <summary>
        ''' AsEnumerable pulls the rows into memory, so the grouping and the Any and Sum calls below
        ''' run as LINQ to Objects rather than in the store. A row counts as UR when its ForMonth
        ''' differs from its PayMonth, and a null AllowanceAmount counts as 0. Each group is one key
        ''' combination, so it never holds zero rows. Example: one row with ForMonth equal to
        ''' PayMonth and amount 100, plus one with a different ForMonth and amount 40, gives
        ''' IsRecurring False, IsTotal False, IsRecurred True, PayAmount 100, URAmount 40 and
        ''' CalculatedAmount 140.
        ''' </summary>
        Private Function CreateAllowanceSheet(AllowanceQry As IQueryable(Of MonthlyPayrollAllowance)) As List(Of Sheets.Allowance)
            Dim qrURs = From Pay In AllowanceQry.AsEnumerable
                        Let IsUR = Pay.ForMonth <> Pay.PayMonth
                        Let Amount = Pay.AllowanceAmount.GetValueOrDefault
                        Group By Pay.ClusterCode,
                                 Pay.PropertyCode,
                                 Pay.PayMonth,
                                 Pay.AllowanceCode,
                                 Pay.EmployeeNumber,
                                 Pay.ForMonth,
                                 ForMonthText = Pay.ForMonth,
                                 Pay.CostCenterCode,
                                 Pay.ShiftCode,
                                 Pay.EmployeeType,
                                 Pay.CalculationCostCenterType,
                                 Pay.CalculationResponsibilityCenterType,
                                 Pay.CalculationDepartmentType
                            Into AllowanceURs = Group
                        Select New Sheets.Allowance With {.ClusterCode = ClusterCode, _
                                                          .PropertyCode = PropertyCode, _
                                                          .PayMonth = PayMonth, _
                                                          .ForMonth = ForMonth, _
                                                          .ForMonthText = ForMonthText, _
                                                          .AllowanceCode = AllowanceCode, _
                                                          .EmployeeNumber = EmployeeNumber, _
                                                          .CostCenterCode = CostCenterCode, _
                                                          .ShiftCode = ShiftCode, _
                                                          .EmployeeType = EmployeeType, _
                                                          .CalculationCostCenterType = CalculationCostCenterType, _
                                                          .CalculationResponsibilityCenterType = CalculationResponsibilityCenterType, _
                                                          .CalculationDepartmentType = CalculationDepartmentType, _
                                                          .IsRecurring = Not AllowanceURs.Any(Function(Item) Item.IsUR), _
                                                          .IsTotal = Not AllowanceURs.Any(Function(Item) Not Item.IsUR), _
                                                          .IsRecurred = AllowanceURs.Any(Function(Item) Item.IsUR) AndAlso AllowanceURs.Any(Function(Item) Not Item.IsUR), _
                                                          .PayAmount = AllowanceURs.Where(Function(Item) Not Item.IsUR).Sum(Function(Item) Item.Amount), _
                                                          .URAmount = AllowanceURs.Where(Function(Item) Item.IsUR).Sum(Function(Item) Item.Amount), _
                                                          .CalculatedAmount = AllowanceURs.Sum(Function(Item) Item.Amount)}

            ' ToList runs the grouping once and returns a fixed list that later changes to the
            ' rows do not affect.
            Return qrURs.ToList
        End Function
        ''' <summary>
        ''' Rounds half away from zero before validating, so the duplicate and range checks see the
        ''' stored value. For example, 10.125 with RoundingDecimals 2 becomes 10.13. Insert is
        ''' called with False, so whether the new row is written now or left for a later save
        ''' depends only on SaveChanges(Commit).
        ''' </summary>
        Private Sub InsertNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)

            Dim MonthlyAllowanceEntity As New MonthlyPayrollAllowance With {.ClusterCode = ClusterCode,
                                                                            .PropertyCode = PropertyCode,
                                                                            .PayMonth = PayMonth,
                                                                            .ForMonth = ForMonth,
                                                                            .AllowanceCode = AllowanceCode,
                                                                            .EmployeeNumber = EmployeeNumber,
                                                                            .AllowanceAmount = Math.Round(AllowanceAmount, RoundingDecimals, MidpointRounding.AwayFromZero)}
            ValidateInsertMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            AllowancePrst.Insert(MonthlyAllowanceEntity, False)

            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' The row for the full key must already exist, because the lookup result is used without a
        ''' Nothing check. The amount is rounded the same way as on insert before validation. The
        ''' update then waits on SaveChanges(Commit).
        ''' </summary>
        Private Sub UpdateNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, AllowanceAmount As Decimal, RoundingDecimals As Integer, Commit As Boolean)
            Dim MonthlyAllowanceEntity As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(ClusterCode, PropertyCode, PayMonth, ForMonth, AllowanceCode, EmployeeNumber)
            MonthlyAllowanceEntity.AllowanceAmount = Math.Round(AllowanceAmount, RoundingDecimals, MidpointRounding.AwayFromZero)
            ValidateMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            AllowancePrst.Update(MonthlyAllowanceEntity, False)
            SaveChanges(Commit)
        End Sub

        ''' <summary>
        ''' A key with no matching row is a silent no-op rather than an error. Deletion must first
        ''' pass the payroll-month check and the amount rule in ValidforDelete.
        ''' </summary>
        Private Sub DeleteNonRecurringAllowance(ClusterCode As String, PropertyCode As String, PayMonth As String, ForMonth As String, EmployeeNumber As String, AllowanceCode As String, Commit As Boolean)
            Dim MonthlyAllowanceEntity As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(ClusterCode, PropertyCode, PayMonth, ForMonth, AllowanceCode, EmployeeNumber)

            If MonthlyAllowanceEntity Is Nothing Then Exit Sub
            ValidateDeleteMonthlyPayrollAllowance(MonthlyAllowanceEntity)
            Dim AllowancePrst As New MonthlyPayrollAllowancePrst(DataContext)
            AllowancePrst.Delete(MonthlyAllowanceEntity, Commit)
        End Sub

        ''' <summary>
        ''' Runs the general field checks first, then looks up the same six-part key. Any existing
        ''' row raises DuplicateKeyException naming AllowanceCode, even when the clash comes from
        ''' another key part.
        ''' </summary>
        Private Sub ValidateInsertMonthlyPayrollAllowance(MonthlyAllowanceEntity As MonthlyPayrollAllowance)
            ValidateMonthlyPayrollAllowance(MonthlyAllowanceEntity)

            Dim tempMonthlyPayroll As MonthlyPayrollAllowance = GetMonthlyPayrollAllowance(MonthlyAllowanceEntity.ClusterCode, _
                                                                                           MonthlyAllowanceEntity.PropertyCode, _
                                                                                           MonthlyAllowanceEntity.PayMonth, _
                                                                                           MonthlyAllowanceEntity.ForMonth, _
                                                                                           MonthlyAllowanceEntity.AllowanceCode, _
                                                                                           MonthlyAllowanceEntity.EmployeeNumber)

            If tempMonthlyPayroll IsNot Nothing Then
                Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(
                                                  Function(T) T.AllowanceCode))
            End If
        End Sub

        ''' <summary>
        ''' Adds nothing beyond the shared field checks.
        ''' </summary>
        Private Sub ValidateUpdateMonthlyPayrollAllowance(MonthlyAllowanceEntity As MonthlyPayrollAllowance)
            ValidateMonthlyPayrollAllowance(MonthlyAllowanceEntity)
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order and stop at the first failure, so the exception names only
        ''' the first empty field. ForMonth is not among the required fields here.
        ''' </summary>
        Private Sub ValidateMonthlyPayrollAllowance(Allowance As MonthlyPayrollAllowance)

            If String.IsNullOrEmpty(Allowance.ClusterCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.ClusterCode))
            End If
            If String.IsNullOrEmpty(Allowance.PropertyCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.PropertyCode))
            End If
            If String.IsNullOrEmpty(Allowance.PayMonth) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.PayMonth))
            End If
            If String.IsNullOrEmpty(Allowance.AllowanceCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.AllowanceCode))
            End If
            If String.IsNullOrEmpty(Allowance.EmployeeNumber) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, String)(Function(T) T.EmployeeNumber))
            End If
            ' AllowanceAmount is nullable, so when it is Nothing the comparison yields Nothing,
            ' the If treats that as False, and a null amount passes. Zero is allowed; only
            ' negative amounts fail.
            Dim BaseValue As Decimal = 0
            If Allowance.AllowanceAmount < BaseValue Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, Nullable(Of Decimal))(Function(T) T.AllowanceAmount))
            End If

            ' The payroll-month check runs only after every field check has passed, so it always
            ' receives non-empty keys.
            ValidatePayrollMonthTransaction(Allowance.ClusterCode, Allowance.PropertyCode, Allowance.PayMonth, Allowance.EmployeeNumber)
        End Sub

        ''' <summary>
        ''' The payroll-month check comes first. Only then does the amount rule run, and its failure
        ''' is reported as an invalid AllowanceAmount.
        ''' </summary>
        Private Sub ValidateDeleteMonthlyPayrollAllowance(MonthlyAllowance As MonthlyPayrollAllowance)
            ValidatePayrollMonthTransaction(MonthlyAllowance.ClusterCode, MonthlyAllowance.PropertyCode, MonthlyAllowance.PayMonth, MonthlyAllowance.EmployeeNumber)
            If Not ValidforDelete(MonthlyAllowance) Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of MonthlyPayrollAllowance, Nullable(Of Decimal))(Function(T) T.AllowanceAmount))
            End If

        End Sub

        ''' <summary>
        ''' True only when both CalculatedAmount and OriginalAmount are zero, negative or null. For
        ''' example, CalculatedAmount 0 with OriginalAmount 50 returns False, and the delete is
        ''' refused.
        ''' </summary>
        Private Function ValidforDelete(MonthlyAllowance As MonthlyPayrollAllowance)
            Return If(MonthlyAllowance.CalculatedAmount.GetValueOrDefault <= 0 AndAlso MonthlyAllowance.OriginalAmount.GetValueOrDefault <= 0, True, False)
        End Function

        ''' <summary>
        ''' Keeps only allowance definitions whose Recurring flag is False. The result stays a query
        ''' built on the GetST() allowances for the cluster and property.
        ''' </summary>
        Private Function GetNonRecurringAllowances(ClusterCode As String, PropertyCode As String) As IQueryable(Of Allowance)
            Dim Qur As IQueryable(Of Allowance) = GetST().GetAllowances(ClusterCode, PropertyCode)
            Qur = From Allowance In Qur Where Allowance.Recurring = False
            Return Qur
        End Function

        ''' <summary>
        ''' Passes the arguments to GetST() and returns its result unchanged.
        ''' </summary>
        Public Function GetCasualOffDays(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RegularDays As Decimal) As Decimal Implements IPR.GetCasualOffDays
            Return GetST().GetCasualOffDays(ClusterCode, PropertyCode, EmployeeNumber, RegularDays)
        End Function

#Region "Casual Sheet"
        ''' <summary>
        ''' Forwards every argument, Commit included, to GetST(), so saving is decided there.
        ''' </summary>
        Public Sub InsertMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DailyRate As Decimal, RegularDays As Decimal, OffDays As Decimal, MonthlyBasicSalary As Decimal, ServiceChargeDailyRate As Decimal, ServiceChargeAmount As Decimal, Commit As Boolean) Implements IPR.InsertMonthlyPayrollCasualSheet
            GetST().InsertMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, DailyRate, RegularDays, OffDays, MonthlyBasicSalary, ServiceChargeDailyRate, ServiceChargeAmount, Commit)
        End Sub
        ''' <summary>
        ''' Same forwarding as the insert, with the update call on GetST().
        ''' </summary>
        Public Sub UpdateMonthlyPayrollCasualSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DailyRate As Decimal, RegularDays As Decimal, OffDays As Decimal, MonthlyBasicSalary As Decimal, ServiceChargeDailyRate As Decimal, ServiceChargeAmount As Decimal, Commit As Boolean) Implements IPR.UpdateMonthlyPayrollCasualSheet
            GetST().UpdateMonthlyPayrollCasualSheet(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, DailyRate, RegularDays, OffDays, MonthlyBasicSalary, ServiceChargeDailyRate, ServiceChargeAmount, Commit)
        End Sub
#End Region

#End Region

    End Class
End Namespace
