' Validates employee vacation records before they are added, updated or deleted, and builds the
' rows used when one vacation is split into pieces. ValidateUpdateEmployeeVacation runs the shared
' ValidateEmployeeVacation checks under the "HumanResources" module and then applies a workflow
' rule. ValidateEmployeeVacation works through a fixed chain of checks, and
' VacationExceedMonthDays supplies its monthly-day limit. ValidateDeleteEmployeeVacation applies
' its own set of checks. Every check reports failure by throwing a specific exception and success
' by returning normally, and the lookups go through GetST, GetTK and the class's own Get methods.
Option Explicit On
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities
Imports Raldano.Infrastructure
Imports System.Linq
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.VirtualFields
Imports Raldano.Bayan.Entities.ComplexTypes
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions
Imports Raldano.Bayan.Base

Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits Raldano.Bayan.Base.BusinessManagerBase
    Implements Raldano.Bayan.Interfaces.HR.IHR

#Region "Employee Vacations"

    ''' <summary>
    ''' Runs the general checks first, always passing "HumanResources" as the module so that the HR
    ''' block flags are the ones tested. It then rejects edits to vacations linked to a workflow
    ''' request whose type ID is 1 and which is marked ProtectedInBayan.
    ''' </summary>
    Private Sub ValidateUpdateEmployeeVacation(ByVal EmployeeVacation As Entities.EmployeeVacation, ByVal UserID As Integer?, ByVal PrepaymentVacation As Boolean)
        ValidateEmployeeVacation(EmployeeVacation, UserID, PrepaymentVacation, "HumanResources")
        Dim WFRequestTypeInfo As Raldano.Bayan.Entities.WFRequestType = Nothing

        If EmployeeVacation.WFRequestID IsNot Nothing Then
            WFRequestTypeInfo = GetWFRequest(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.WFRequestID).WFRequestType
            If WFRequestTypeInfo.RequestTypeID = 1 AndAlso WFRequestTypeInfo.ProtectedInBayan = True Then
                Throw New UpdateVacationAddedByWFException()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order, and the first failing check throws. Several steps read the
    ''' vacation type or main setup again instead of caching them, so each check sees the stored
    ''' value at the moment it runs.
    ''' </summary>
    Private Sub ValidateEmployeeVacation(ByVal EmployeeVacation As Entities.EmployeeVacation _
                                        , ByVal UserID As Integer? _
                                        , ByVal PrepaymentVacation As Boolean _
                                        , ByVal ModuleName As String)

        Dim CurrentMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim EmployeeInfo As Entities.Employee = Nothing
        Dim PropertyInfo As Entities.Property = GetST.GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        EmployeeInfo = GetEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber)
        ' Prepayment vacations skip both the module-block check and the employee-block check. A
        ' ModuleName other than the two known strings skips only the module check; the
        ' employee-block check still runs.
        If PrepaymentVacation = False Then

            Dim UserFlagsInfo As Entities.Extensions.SystemViews.Rights.UserFlags = GetST.GetUserFlags(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, UserID)
            If ModuleName = "HumanResources" Then
                ' The module counts as blocked for this user only when the property flag is set
                ' and the user lacks the matching override flag. Both operands of And are
                ' evaluated.
                If PropertyInfo.HRBlocked = True And UserFlagsInfo.CanBlockHumanResources = False Then
                    Throw New HumanResourcesIsBlockedException()
                End If
            ElseIf ModuleName = "Timekeeping" Then
                If PropertyInfo.TKBlocked = True And UserFlagsInfo.CanBlockTimekeeping = False Then
                    Throw New TimeKeepingIsBlockedException()
                End If
            End If
            If IsEmployeeBlocked(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, CurrentMonth.PayMonth) Then
                Throw New EmployeeIsBlockedException(EmployeeVacation.EmployeeNumber)
            End If

        End If

        ' The end date of the current payroll month is the limit passed to IsFutureTransaction. If
        ' no payroll month is found, this check is skipped.
        Dim NextMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        If Not NextMonth Is Nothing Then
            If IsFutureTransaction(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate, NextMonth.EndDate) = True Then
                Throw New PreventWorkingInNextAttendanceMonthException()
            End If
        End If
        Dim VacationIsAccruedVacation As Boolean
        ' The balance check applies only to debit entries of accrued vacation types. Credit
        ' entries and non-accrued types never reach ValidBalanceForEmployee.
        If EmployeeVacation.Credit = False Then
            VacationIsAccruedVacation = GetST.GetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.VacationTypeCode).Accrued
            If VacationIsAccruedVacation = True Then
                If ValidBalanceForEmployee(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.VacationDays) = False Then
                    Throw New ExceedCurrentBalanceException(EmployeeVacation.EmployeeNumber)
                End If
            End If
        End If

        ' An open-ended vacation with no EndDate returns here. The date-order, sign, day-count,
        ' paid-type, overlap, split, month-days and off-day checks therefore apply only once an
        ' end date is set.
        If EmployeeVacation.EndDate Is Nothing Then
            Exit Sub
        End If
        If EmployeeVacation.EndDate < EmployeeVacation.StartDate Then
            Throw New Entities.Extensions.InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeVacation, Nullable(Of DateTime))(Function(T) T.EndDate), EmployeeVacation.EmployeeNumber)
        End If

        ' Credits must have zero or positive days and debits zero or negative days, so zero passes
        ' either way. For example, a debit with VacationDays 3 throws, while -3 passes.
        If EmployeeVacation.Credit = True Then
            If EmployeeVacation.VacationDays < 0 Then
                Throw New CreditVacationMustHavePostiveVacationDaysException(EmployeeVacation.EmployeeNumber)
            End If
        Else

            If EmployeeVacation.VacationDays > 0 Then
                Throw New DebitVacationMustHaveNegativeVacationDaysException(EmployeeVacation.EmployeeNumber)
            End If

        End If

        ' In month-days mode "4", a non-adjustment debit must carry exactly the day count that
        ' GetEmployeeVacationDays computes for its date range, so a hand-entered figure is
        ' rejected. Adjustment entries (flag "A") are exempt.
        If GetST.GetMainSetup(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode).MonthDaysModeCode = "4" Then

            If (EmployeeVacation.AdjustmentFlag <> "A" AndAlso EmployeeVacation.Credit = False) Then
                If EmployeeVacation.VacationDays <> GetEmployeeVacationDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, EmployeeVacation.Credit) Then
                    Throw New Entities.Extensions.InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Entities.EmployeeVacation, Decimal)(Function(T) T.VacationDays), EmployeeVacation.EmployeeNumber)
                End If
            End If

        End If

        ' Unpaid vacation types may be neither adjustments nor credits. The adjustment test runs
        ' first, so an unpaid credit adjustment reports the adjustment exception.
        If GetST.GetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.VacationTypeCode).Paid = False Then

            If EmployeeVacation.AdjustmentFlag = "A" Then
                Throw New UnpaidEmployeeVacationCantBeAdjustment(EmployeeVacation.EmployeeNumber)
            End If

            If EmployeeVacation.Credit = True Then
                Throw New UnpaidEmployeeVacationCantBeCredit(EmployeeVacation.EmployeeNumber)
            End If

        End If

        ' The adjustment flag is passed through so that VacationOverLapExists can treat adjustment
        ' and normal entries according to its own rules.
        If VacationOverLapExists(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber,
                                 EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate, EmployeeVacation.AdjustmentFlag) = True Then
            Throw New VacationOverlappingException(EmployeeVacation.EmployeeNumber)
        End If
        ' Adjustments are refused when the attendance for their date range has already been
        ' approved.
        If EmployeeVacation.AdjustmentFlag = "A" Then
            If GetTK.AttendancePeriodIsApproved(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate) = True Then
                Throw New AddVacationsToApprovedOrPostedDatesException(EmployeeVacation.EmployeeNumber)
            End If
        End If

        ' Prepayment vacations use the prepayment split rule, and all other vacations use the
        ' cut-off period rule. Either rule failing raises the same must-be-split exception, so the
        ' caller has to break the range into parts.
        If PrepaymentVacation Then
            If Me.CheckEmployeePrepaymentIfNeedSplitted(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate) Then
                Throw New Entities.Extensions.EmployeeVacationPeriodMustBeSplitted(EmployeeVacation.EmployeeNumber)
            End If
        Else
            If GetST.VacationViolatesCutOffPeriod(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate, EmployeeVacation.EndDate) Then
                Throw New Entities.Extensions.EmployeeVacationPeriodMustBeSplitted(EmployeeVacation.EmployeeNumber)
            End If
        End If

        ' The monthly-day limit applies only to non-adjustment debits. VacationExceedMonthDays
        ' itself returns False in mode "4".
        If EmployeeVacation.Credit = False Then
            If EmployeeVacation.AdjustmentFlag <> "A" Then
                If VacationExceedMonthDays(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationDays, EmployeeVacation.StartDate) = True Then
                    Throw New VacationExceedsMonthDaysException(EmployeeVacation.EmployeeNumber)
                End If
            End If
        End If

        ' A non-adjustment credit whose range contains any scheduled off day for the employee may
        ' only use the property's off-day vacation type. DateDiff counts whole days between the
        ' dates, so a range from the 1st to the 3rd gives 2 and the loop makes three passes. Each
        ' pass queries the whole range.
        If EmployeeVacation.Credit = True AndAlso EmployeeVacation.AdjustmentFlag <> "A" Then
            Dim VacationPeriod As Integer = CInt(DateDiff(DateInterval.Day, EmployeeVacation.StartDate, EmployeeVacation.EndDate.Value))
            For i As Integer = 0 To VacationPeriod
                If GetTK.GetEmployeeScheduledOffDaysOnPeriod(EmployeeInfo, EmployeeVacation.StartDate, EmployeeVacation.EndDate).Count <> 0 Then
                    If EmployeeVacation.VacationTypeCode <> PropertyInfo.AttendanceSetup.OffdayVacationTypeCode Then
                        Dim VacationTypeName As String = GetST.GetVacationType(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.VacationTypeCode).VacationTypeName
                        Throw New EmployeeVacationTypeCantAddedAsCreditForScheduledOffDaysException(VacationTypeName, EmployeeVacation.EmployeeNumber)
                    End If
                End If
            Next
        End If


    End Sub

    ''' <summary>
    ''' Returns True when the requested days plus the days already taken in the payroll month of the
    ''' start date would go above that month's cap. The cap starts from calendar days and is then
    ''' limited by the month-days mode.
    ''' </summary>
    Private Function VacationExceedMonthDays(ByVal ClusterCode As String, ByVal PropertyCode As String _
                                             , ByVal EmployeeNumber As String _
                                             , ByVal VactionDays As Decimal _
                                             , ByVal VacationStartDate As Date) As Boolean

        ' Mode "4" has no monthly cap here; its day counts are checked against
        ' GetEmployeeVacationDays instead.
        If GetST.GetMainSetup(ClusterCode, PropertyCode).MonthDaysModeCode = "4" Then
            Return False
        End If

        ' The payroll month is looked up from the vacation's start date, so a vacation crossing a
        ' month boundary is measured against its first month only.
        Dim ThePayrollMonth As PayrollMonth = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, VacationStartDate)

        ' PayMonth is read as a two-digit month at the start and a four-digit year from the fourth
        ' character onward. DaysInMonth then gives 28 to 31.
        Dim TheMonthMaxDays As Decimal = DateTime.DaysInMonth(CInt(ThePayrollMonth.PayMonth.Substring(3, 4)), CInt(ThePayrollMonth.PayMonth.Substring(0, 2)))

        Dim MonthlyVacationMode = GetST.GetProperty(ClusterCode, PropertyCode).MainSetup.MonthDaysModeCode
        ' Mode "1" keeps calendar days, mode "2" caps the limit at 30, and mode "3" caps it at
        ' 365/12 rounded to 30.42. For example, a 31-day month gives 31, 30 and 30.42 under those
        ' modes, while a 28-day month stays at 28 under all three. Any other code keeps calendar
        ' days.
        Select Case MonthlyVacationMode

            Case "1"


            Case "2"
                If TheMonthMaxDays > 30 Then
                    TheMonthMaxDays = 30
                End If

            Case "3"
                If Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero) < TheMonthMaxDays Then
                    TheMonthMaxDays = CDec(Math.Round(365 / 12, 2, MidpointRounding.AwayFromZero))
                End If

        End Select

        Dim TotalDaysTakenInThisPayrollMonth As Decimal = GetEmployeeTotalTakenVacationDaysByPayrollMonth(ClusterCode, PropertyCode, EmployeeNumber, ThePayrollMonth)

        ' Absolute values are used so that negative debit days still count as days used. For
        ' example, with a cap of 30, 12 days already taken and -20 requested, 12 + 20 = 32 exceeds
        ' 30 and the result is True. A total exactly equal to the cap passes.
        If (Math.Abs(VactionDays) + Math.Abs(TotalDaysTakenInThisPayrollMonth)) > TheMonthMaxDays Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Applies the same module and employee block rules as ValidateEmployeeVacation. It then
    ''' forbids deleting vacations that fall in earlier or posted payroll months, were posted, were
    ''' created by timekeeping or the system, or come from a protected workflow request.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeVacation(ByVal EmployeeVacation As Entities.EmployeeVacation _
                                             , ByVal UserId As Integer _
                                             , ByVal PrepaymentVacation As Boolean _
                                             , ByVal ModuleName As String)

        Dim CurrentMonth As PayrollMonth = GetCurrentPayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)
        Dim PayrollStartDate As Date
        Dim PropertyInfo As Entities.Property = GetST.GetProperty(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode)

        ' User flags are fetched even for prepayment vacations, although they are only read inside
        ' the non-prepayment branch.
        Dim UserFlagsInfo As Entities.Extensions.SystemViews.Rights.UserFlags = GetST.GetUserFlags(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, UserId)
        If PrepaymentVacation = False Then

            If ModuleName = "HumanResources" Then
                If PropertyInfo.HRBlocked = True And UserFlagsInfo.CanBlockHumanResources = False Then
                    Throw New HumanResourcesIsBlockedException()
                End If
            ElseIf ModuleName = "Timekeeping" Then
                If PropertyInfo.TKBlocked = True And UserFlagsInfo.CanBlockTimekeeping = False Then
                    Throw New TimeKeepingIsBlockedException()
                End If
            End If

            If IsEmployeeBlocked(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, CurrentMonth.PayMonth) Then
                Throw New EmployeeIsBlockedException(EmployeeVacation.EmployeeNumber)
            End If

        End If

        ' Vacations starting before the first day of the current payroll month cannot be deleted,
        ' whatever their other state.
        PayrollStartDate = CurrentMonth.StartDate
        If EmployeeVacation.StartDate < PayrollStartDate Then
            Throw New DeleteVacationStartDateException()
        End If

        ' If no payroll month is found for the start date, the posted-month check is skipped and
        ' deletion continues to the record-level checks.
        Dim ThePayrollMonth As PayrollMonth = GetST.GetFakePayrollMonth(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.StartDate)
        If Not ThePayrollMonth Is Nothing Then
            If ThePayrollMonth.Posted = True Then
                Throw New DeleteVacationPostedPayrollMonthException()
            End If
        End If
        If EmployeeVacation.Posted = True Then
            Throw New DeleteVacationPostedException()
        End If
        If EmployeeVacation.AddedByTK = True Then
            Throw New DeleteVacationAddedByTKException()
        End If
        If EmployeeVacation.AddedBySystem = True Then
            Throw New DeleteVacationAddedBySystemException()
        End If
        Dim WFRequestTypeInfo As Raldano.Bayan.Entities.WFRequestType = Nothing
        ' This is the same workflow protection rule that ValidateUpdateEmployeeVacation applies,
        ' raised here with the delete-specific exception.
        If EmployeeVacation.WFRequestID IsNot Nothing Then
            WFRequestTypeInfo = GetWFRequest(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.WFRequestID).WFRequestType
            If WFRequestTypeInfo.RequestTypeID = 1 AndAlso WFRequestTypeInfo.ProtectedInBayan = True Then
                Throw New DeleteVacationAddedByWFException()
            End If
        End If

        ' Only non-adjustment credits with an end date get this check: deletion is refused when
        ' attendance for the range has been approved without vacation. Open-ended credits and all
        ' debits skip it.
        If EmployeeVacation.Credit = True And
            EmployeeVacation.AdjustmentFlag <> "A" Then
            If EmployeeVacation.EndDate IsNot Nothing Then
                If GetTK.AttendancePeriodIsApprovedWithoutVacation(EmployeeVacation.ClusterCode, EmployeeVacation.PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.StartDate, EmployeeVacation.EndDate) = True Then
                    Throw New DeleteVacationsInApprovedOrPostedDatesException()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Extends NewEndDate one day at a time toward TheMonthEndDate, using up one of
    ''' BeginVacationDays per pass, and updates both ByRef values for the caller. Once NewEndDate
    ''' reaches OriginalEndDate it stops moving, but days keep being used up until they reach zero.
    ''' For example, with an end on day 10, a month end on day 15 and 3 days, the end moves to 11,
    ''' 12 and 13 and the days fall to 0.
    ''' </summary>
    Private Sub UpdateSplittedVacationPeriod(ByRef NewStartDate As Date _
                                            , ByRef NewEndDate As Date _
                                            , ByRef BeginVacationDays As Decimal _
                                            , ByVal TheMonthEndDate As Date _
                                            , ByVal OriginalEndDate As Date)
        Do While NewEndDate < TheMonthEndDate And BeginVacationDays <> 0
            If NewEndDate <> OriginalEndDate Then
                NewEndDate = DateAdd(DateInterval.Day, 1, NewEndDate)
            End If
            BeginVacationDays = BeginVacationDays - 1
        Loop

    End Sub

    ''' <summary>
    ''' Builds one display row for a piece of a split vacation and appends it to the caller's list.
    ''' Employee names and vacation type details are copied from fresh lookups, balances are left as
    ''' Nothing, and the Posted, AddedBySystem and AddedByTK flags are set to False.
    ''' </summary>
    Private Sub AddSplitVacation(ByRef EmployeesVacations As List(Of Vacation) _
                                , ByVal ClusterCode As String _
                                , ByVal PropertyCode As String _
                                , ByVal EmployeeNumber As String _
                                , ByVal VacationTypeCode As String _
                                , ByVal StartDate As Date _
                                , ByVal EndDate As Date _
                                , ByVal Adjustment As Boolean _
                                , ByVal Credit As Boolean _
                                , ByVal Description As String)

        Dim EmployeeInfo = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim VactionType = GetST.GetVacationType(ClusterCode, PropertyCode, VacationTypeCode)
        Dim VacationInfo As New Entities.Extensions.Views.HR.Transactions.Vacation
        With VacationInfo
            .ClusterCode = ClusterCode
            .PropertyCode = PropertyCode
            .EmployeeNumber = EmployeeNumber
            .EmployeeShortName = EmployeeInfo.EmployeeShortName
            .EmployeeShortNameAlternate = EmployeeInfo.EmployeeShortNameAlternate
            .EmployeeStandardName = EmployeeInfo.EmployeeStandardName
            .EmployeeStandardNameAlternate = EmployeeInfo.EmployeeStandardNameAlternate
            .EmployeeFullName = EmployeeInfo.EmployeeFullName
            .EmployeeFullNameAlternate = EmployeeInfo.EmployeeFullNameAlternate
            .VacationTypeCode = VacationTypeCode
            .VacationTypeName = VactionType.VacationTypeName
            .VacationTypeNameAlternate = VactionType.VacationTypeNameAlternate
            .AccruedVacation = VactionType.Accrued
            .StartDate = StartDate
            .EndDate = EndDate
            .BalanceBefore = Nothing
            .BalanceAfter = Nothing
            .CurrentBalance = Nothing
            ' The day count is recomputed from this piece's own StartDate and EndDate rather than
            ' taken from the original vacation. Each split row therefore carries only the days
            ' inside its range.
            .VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, StartDate, EndDate, Credit)
            .VacationDescription = Description
            .Credit = Credit
            .Posted = False
            .AddedBySystem = False
            .AddedByTK = False
            .Adjustment = Adjustment

        End With
        EmployeesVacations.Add(VacationInfo)

    End Sub


#End Region

End Class
End Namespace
