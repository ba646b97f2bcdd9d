' These are private helpers of the HR partial class for overtime rows. They query a pay month's
' overtime, turn it into sheet view rows, build and validate overtime entities, and keep one
' vacation credit per month in step with accrued overtime. Validation runs in layers: insert and
' update call ValidateOvertime, which checks module blocking, required fields, positive rate and
' hours and the overtime type, then hands off to ValidatePayrollMonthTransactionByDate for the
' month, employee-block, date-range and work-interval checks. Conversion deletes the month's
' system credit before inserting a fresh one, so both steps must use the same date and flags. The
' Commit flag is passed through unchanged to the vacation insert and delete calls.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights
Imports Raldano.Core
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Core.Framework.DataContext

Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.HR


    Partial Public Class HR

      Inherits BusinessManagerBase
      Implements Interfaces.HR.IHR

#Region "Private Methods"

    ''' <summary>
    ''' Returns a deferred query filtered on the exact cluster, property and PayMonth. No rows are
    ''' read until a caller enumerates it, so extra Where clauses, such as the employee filter in
    ''' GetTotalAccruedOvertimeDays, compose into the same query.
    ''' </summary>
    Private Function GetOvertimeSheetByPayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Overtime)
      Dim OvertimeQry As IQueryable(Of Overtime)

      OvertimeQry = (New OvertimePrst(DataContext)).GetAll
      OvertimeQry = OvertimeQry.Where(Function(Overtime) Overtime.ClusterCode = ClusterCode AndAlso Overtime.PropertyCode = PropertyCode AndAlso Overtime.PayMonth = PayMonth)

      Return OvertimeQry
    End Function

    Private Function CreateOvertimeSheetView(OvertimeQry As IQueryable(Of Overtime)) As List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime)
      Dim OvertimeList As List(Of Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime)

      ' AsEnumerable loads the rows first, so the projection into the view type runs in memory
      ' rather than being translated by the query provider. OvertimeHours is the weighted value
      ' hours times rate, for example 3 hours at rate 2 gives 6. This is the same product that
      ' GetTotalAccruedOvertimeDays sums.
      OvertimeList = (From Overtime In OvertimeQry.AsEnumerable _
                     Select Sheet = New Raldano.Bayan.Entities.Extensions.Views.Payroll.Sheets.Overtime With { _
                    .AccruedConvertedToVacation = Overtime.AccruedConvertedToVacation, _
                    .AddedByTK = Overtime.AddedByTK, _
                    .ClusterCode = Overtime.ClusterCode, _
                    .CompansationMethodID = Overtime.CompansationMethodID, _
                    .DocumentNumber = Overtime.DocumentNumber, _
                    .EmployeeNumber = Overtime.EmployeeNumber, _
                    .Fixed = Overtime.Fixed, _
                    .Accrued = Overtime.Accrued, _
                    .OTDate = Overtime.OTDate, _
                    .OTHours = Overtime.OTHours, _
                    .OTRate = Overtime.OTRate, _
                    .OTTypeCode = Overtime.OTTypeCode, _
                    .PayMonth = Overtime.PayMonth, _
                    .PropertyCode = Overtime.PropertyCode, _
                    .TKPostingID = Overtime.TKPostingID, _
                    .OvertimeHours = Overtime.OTHours * Overtime.OTRate _
                  }).ToList

      Return OvertimeList
    End Function

    ''' <summary>
    ''' Adds one system credit vacation for the month's unconverted accrued overtime plus the caller's
    ''' difference. For example, stored rows giving 6 plus a difference of 2 produce a credit of 8.
    ''' </summary>
    Private Sub InsertOvertimeEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OvertimeVacationTypeCode As String, StartDate As Date, PayMonth As String, DiffernecOvertimeDays As Decimal, UserID As Integer, Commit As Boolean)
      Dim EmployeeVacation As EmployeeVacation
      Dim Employee As Employee
      Dim TotlalOvertimeDays As Decimal

      ' The total is re-read from stored rows on every call, so callers pass only the difference
      ' not yet saved, never the full amount.
      TotlalOvertimeDays = GetTotalAccruedOvertimeDays(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
      TotlalOvertimeDays = TotlalOvertimeDays + DiffernecOvertimeDays
      ' A total of exactly zero writes no row, for example stored 3 with a difference of -3. A
      ' negative total, such as stored 2 with a difference of -5, is still inserted as a credit of
      ' -3 days.
      If TotlalOvertimeDays <> 0 Then
        EmployeeVacation = New EmployeeVacation With {.ClusterCode = ClusterCode, _
                                                      .PropertyCode = PropertyCode, _
                                                      .EmployeeNumber = EmployeeNumber, _
                                                      .VacationTypeCode = OvertimeVacationTypeCode, _
                                                      .StartDate = StartDate, _
                                                      .VacationDays = TotlalOvertimeDays, _
                                                      .Credit = True, _
                                                      .AddedBySystem = True, _
                                                      .AddedByTK = False, _
                                                      .AdjustmentFlag = "T"}
        ' The employee entity is loaded here because InsertEmployeeVacation takes the entity
        ' rather than its key fields.
        Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        InsertEmployeeVacation(Employee, _
                               EmployeeVacation, _
                               UserID, _
                               False, _
                               False, _
                               Commit)

      End If
    End Sub

    Private Sub DeleteOvertimeEmployeeVacations(Employee As Employee, StartDate As Date, UserID As Integer, Commit As Boolean)
      Dim OverimeEmployeeVacations As List(Of EmployeeVacation)
      Dim Property_ As [Property]

      Property_ = GetST.GetProperty(Employee.ClusterCode, Employee.PropertyCode)
      With Employee
        ' These flags match the ones set in InsertOvertimeEmployeeVacation. If either side
        ' changes, old credits are no longer found and they pile up. Only the credit dated StartDate,
        ' the last day of the pay month being rebuilt, is taken; earlier months' credits stay.
        OverimeEmployeeVacations = .EmployeeVacations.Where(Function(EmployeeVac) EmployeeVac.AddedBySystem = True And Not EmployeeVac.Accrued And _
                                                         EmployeeVac.TimeKeepingPostingID Is Nothing And _
                                                         EmployeeVac.AdjustmentFlag = "T" And EmployeeVac.StartDate = StartDate).ToList
        ' The filtered vacations are copied with ToList before the loop. Deleting may remove items
        ' from EmployeeVacations, and this keeps the sequence being iterated unchanged.
        For Each EmployeeVacation In OverimeEmployeeVacations
          DeleteEmployeeVacation(EmployeeVacation, UserID, False, Commit)
        Next
      End With

    End Sub

    ''' <summary>
    ''' Only the key fields are set here. All other fields go through SetOvertimeEntityData, so a
    ''' new row and an updated row get their non-key values, including Accrued, set in the same way.
    ''' </summary>
    Private Function InstantiateOvertime(ClusterCode As String, _
                                         PropertyCode As String, _
                                         PayMonth As String, _
                                         OTDate As Date, _
                                         DocumentNumber As String, _
                                         EmployeeNumber As String, _
                                         OTTypeCode As String, _
                                         OTRate As Decimal, _
                                         OTHours As Decimal, _
                                         CompensationMethodID As Integer, _
                                         TimeKeepingPostingID As Integer?, _
                                         AddedByTK As Boolean, _
                                         Fixed As Boolean, _
                                         Commit As Boolean) As Overtime
      Dim Overtime As New Overtime With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .OTDate = OTDate, .DocumentNumber = DocumentNumber, .EmployeeNumber = EmployeeNumber}

      SetOvertimeEntityData(Overtime, PayMonth, OTTypeCode, OTRate, OTHours, CompensationMethodID, TimeKeepingPostingID, AddedByTK, Fixed)

      Return Overtime

    End Function

    Private Sub SetOvertimeEntityData(OvertimeEntity As Overtime, _
                                      PayMonth As String, _
                                      OTTypeCode As String, _
                                      OTRate As Decimal, _
                                      OTHours As Decimal, _
                                      CompensationMethodID As Integer, _
                                      TimeKeepingPostingID As Integer?, _
                                      AddedByTK As Boolean, _
                                      Fixed As Boolean)

      With OvertimeEntity
        .PayMonth = PayMonth
        .OTTypeCode = OTTypeCode
        .OTRate = OTRate
        .OTHours = OTHours
        .CompansationMethodID = CompensationMethodID
        .Fixed = Fixed
        .AddedByTK = AddedByTK
        .TKPostingID = TimeKeepingPostingID
        ' Accrued is derived and never passed in: only CompansationMethodID 2 marks the row
        ' accrued, and any other ID clears it. Accrued rows are the only ones
        ' GetTotalAccruedOvertimeDays counts toward the vacation credit.
        .Accrued = If(.CompansationMethodID = 2, True, False)
      End With

    End Sub

    ''' <summary>
    ''' The shared validation runs first, so a blocked module or missing field is reported before
    ''' the key lookup.
    ''' </summary>
    Private Sub ValidateInsertOvertime(Overtime As Overtime, UserID As Integer, SystemModule As SystemModules)
      Dim ExistOvertime As Overtime

      ValidateOvertime(Overtime, UserID, SystemModule)

      ' The key has five parts: cluster, property, OTDate, DocumentNumber and EmployeeNumber. An
      ' existing row with all five equal raises DuplicateKeyException, which names EmployeeNumber.
      ExistOvertime = GetOvertime(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.OTDate, Overtime.DocumentNumber, Overtime.EmployeeNumber)
      If Not ExistOvertime Is Nothing Then
        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
      End If

    End Sub

    ''' <summary>
    ''' Only the shared checks run. A key lookup here would find the row being updated itself.
    ''' </summary>
    Private Sub ValidateUpdateOvertime(Overtime As Overtime, UserID As Integer, SystemModule As SystemModules)

      ValidateOvertime(Overtime, UserID, SystemModule)
    End Sub

    ''' <summary>
    ''' Before a delete, only module blocking is checked; no field, month or employee rules apply. A
    ''' SystemModule value other than HR or TimeKeeping passes without any check.
    ''' </summary>
    Private Sub ValidateDeleteOvertime(Overtime As Overtime, UserID As Integer, SystemModule As SystemModules)
      Dim Rights As UserFlags
      Dim Property_ As [Property]

      Rights = GetST.GetUserFlags(Overtime.ClusterCode, Overtime.PropertyCode, UserID)

      Property_ = GetST.GetProperty(Overtime.ClusterCode, Overtime.PropertyCode)
      Select Case SystemModule
        Case SystemModules.HR
          ' A blocked property still allows the change when the user holds the matching CanBlock
          ' right. Both operands of And are evaluated.
          If Property_.HRBlocked And Not Rights.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException
          End If
        Case SystemModules.TimeKeeping
          If Property_.TKBlocked And Not Rights.CanBlockTimekeeping Then
            Throw New TimeKeepingIsBlockedException
          End If
      End Select
    End Sub

    Private Sub ValidateOvertime(Overtime As Overtime, UserID As Integer, SystemModule As SystemModules)
      Dim Rights As UserFlags
      Dim Property_ As [Property]
      Dim OvertimeEntity As OvertimeType

      Rights = GetST.GetUserFlags(Overtime.ClusterCode, Overtime.PropertyCode, UserID)

      Property_ = GetST.GetProperty(Overtime.ClusterCode, Overtime.PropertyCode)
      ' Blocking is checked against the module named by the caller, not against AddedByTK on the
      ' row.
      Select Case SystemModule
        Case SystemModules.HR
          If Property_.HRBlocked And Not Rights.CanBlockHumanResources Then
            Throw New HumanResourcesIsBlockedException
          End If
        Case SystemModules.TimeKeeping
          If Property_.TKBlocked And Not Rights.CanBlockTimekeeping Then
            Throw New TimeKeepingIsBlockedException
          End If
      End Select

      If String.IsNullOrEmpty(Overtime.ClusterCode) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.ClusterCode))
      End If
      If String.IsNullOrEmpty(Overtime.PropertyCode) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PropertyCode))
      End If
      If String.IsNullOrEmpty(Overtime.PayMonth) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PayMonth))
      End If
      ' Comparing a Date with Nothing compares it with the type's default value, so an OTDate that
      ' was never set is rejected as missing.
      If Overtime.OTDate = Nothing Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, Date)(Function(T) T.OTDate))
      End If
      If String.IsNullOrEmpty(Overtime.DocumentNumber) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.DocumentNumber))
      End If
      If String.IsNullOrEmpty(Overtime.EmployeeNumber) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
      End If
      If String.IsNullOrEmpty(Overtime.OTTypeCode) Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.OTTypeCode))
      End If
      ' The null check comes before the range check, so a missing rate reports
      ' RequiredFieldException rather than InvalidValueException.
      If Overtime.OTRate Is Nothing Then
        Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
      End If
      ' Rate and hours must be strictly positive. Zero is rejected and a fraction such as 0.5
      ' passes.
      If Overtime.OTRate <= 0 Then
        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
      End If
      If Overtime.OTHours <= 0 Then
        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(T) T.OTHours))
      End If
      ' The overtime type code must exist for this cluster and property, not just be non-empty.
      OvertimeEntity = GetST.GetOvertimeType(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.OTTypeCode)
      If OvertimeEntity Is Nothing Then
        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.OTTypeCode))
      End If
      ' The month and employee checks run last, after every field they use has been confirmed
      ' non-empty.
      ValidatePayrollMonthTransactionByDate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber)
    End Sub

    ''' <summary>
    ''' Rebuilds the employee's overtime vacation credit of the pay month. Only employees paid monthly
    ''' ("M") get a new credit, while all others just lose the month's existing one.
    ''' </summary>
    Private Sub ConvertAccruedOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String, DifferenceOvertimedays As Decimal, UserID As Integer, Commit As Boolean)
      Dim PayrollMonth As PayrollMonth
      Dim Employee As Employee
      Dim Property_ As [Property]

      Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
      ' The delete below uses the month's EndDate as the credit date. This is the same date
      ' InsertOvertimeEmployeeVacation stamps as StartDate, so the credit from the last run is
      ' found and replaced.
      If Employee.EmployeeType.PaymentDurationCode <> "M" Then

        DeleteOvertimeEmployeeVacations(Employee, GetST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth).EndDate, UserID, Commit)
      Else
        Property_ = GetST.GetProperty(ClusterCode, PropertyCode)
        PayrollMonth = GetST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
        ' The delete must come before the insert. Reversed, the new credit would match the delete
        ' filter and be removed too. Skipping the delete would leave two credits on the same date.
        DeleteOvertimeEmployeeVacations(Employee, PayrollMonth.EndDate, UserID, Commit)
        InsertOvertimeEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, Property_.AttendanceSetup.OvertimeVacationTypeCode, PayrollMonth.EndDate, PayMonth, DifferenceOvertimedays, UserID, Commit)
      End If

    End Sub

    ''' <summary>
    ''' Weighted total of hours times rate over accrued rows not yet converted to vacation. For example, 4
    ''' hours at 1.5 plus 2 hours at 1 gives 8.
    ''' </summary>
    Private Function GetTotalAccruedOvertimeDays(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As Decimal
      Dim OvertimeList As List(Of Overtime)

      ' The employee filter still runs in the database query. The accrued filter below runs in
      ' memory on the loaded list.
      OvertimeList = GetOvertimeSheetByPayrollMonth(ClusterCode, PropertyCode, PayMonth).Where(Function(Overtime) Overtime.EmployeeNumber = EmployeeNumber).ToList
      OvertimeList = OvertimeList.Where(Function(Overtime) Overtime.Accrued AndAlso Not Overtime.AccruedConvertedToVacation).ToList

      ' An empty list sums to 0, which with a zero difference makes InsertOvertimeEmployeeVacation
      ' write nothing.
      Return OvertimeList.Sum(Function(T) T.OTHours * T.OTRate)
    End Function

    Private Sub ValidatePayrollMonthTransactionByDate(ClusterCode As String, PropertyCode As String, PayMonth As String, TransactionDate As Date, EmployeeNumber As String)
      Dim PayrollMonth As PayrollMonth

      ' Posted-month and employee-block checks come first. A payroll month that does not exist
      ' passes them and is rejected only by the lookup below.
      ValidatePayrollMonthTransaction(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
      PayrollMonth = GetST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
      If PayrollMonth Is Nothing Then
        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PayMonth))
      End If
      ' Both ends of the month are inclusive. For a month running from the 1st to the 30th, a date
      ' on the 30th passes and one on the 31st throws.
      If TransactionDate < PayrollMonth.StartDate OrElse TransactionDate > PayrollMonth.EndDate Then
        Throw New ArgumentOutOfRangeException(MainHelper.GetPropertyName(Of Overtime, Date)(Function(T) T.OTDate))
      End If
      ' This checks the employee's own employment dates, separate from the month range above. A
      ' date can fall inside the month yet still be rejected.
      If Not ParollMonthTransactionwithinEmployeeWorkInterval(ClusterCode, PropertyCode, TransactionDate, EmployeeNumber) Then
        Throw New TransactionOutsideEmployeeworkInterval
      End If
    End Sub

    ''' <summary>
    ''' Declared Friend, so code elsewhere in the assembly can run the month and employee-block
    ''' checks without the date checks.
    ''' </summary>
    Friend Sub ValidatePayrollMonthTransaction(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String)

      ValidatePayrollMonth(ClusterCode, PropertyCode, PayMonth)
      If IsEmployeeBlocked(ClusterCode, PropertyCode, EmployeeNumber, PayMonth) Then
        Throw New EmployeeIsBlockedException
      End If


    End Sub

    Private Sub ValidatePayrollMonth(ClusterCode As String, PropertyCode As String, PayMonth As String)
      Dim PayrollMonth As PayrollMonth

      PayrollMonth = GetST.GetPayrollMonth(ClusterCode, PropertyCode, PayMonth)
      ' Only a month that exists and is posted throws here. An unknown PayMonth passes silently.
      If Not PayrollMonth Is Nothing AndAlso PayrollMonth.Posted Then
        Throw New TransactionInClosedMonthException
      End If
    End Sub

    Private Function ParollMonthTransactionwithinEmployeeWorkInterval(ClusterCode As String, PropertyCode As String, TransactionDate As String, EmployeeNumber As String) As Boolean
      Dim WithinIntervals As Boolean?
      Dim Employee As Employee

      Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
      ' A missing employee counts as outside the interval, so the caller raises
      ' TransactionOutsideEmployeeworkInterval rather than a lookup error.
      If Employee Is Nothing Then
        Return False
      End If
      ' Both StartDate and TerminationDate are inclusive, and a missing TerminationDate leaves the
      ' interval open-ended. For example, with a start on the 10th and no termination, the 10th
      ' and any later date pass, while the 9th fails.
      WithinIntervals = If(CType(TransactionDate, Date) >= Employee.StartDate, If(Not Employee.TerminationDate Is Nothing, CType(TransactionDate, Date) <= Employee.TerminationDate, True), False)

      Return WithinIntervals
    End Function

    Private Function GetOvertimeRateHours(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OvertimeDate As Date) As Decimal
      Dim TkShift As TKShift

      ' The rate hours come from the shift scheduled for this employee on the given date, not from
      ' the overtime type.
      TkShift = GetTK.GetEmployeeScheduledShift(ClusterCode, PropertyCode, EmployeeNumber, OvertimeDate)
      Return TkShift.OTRateHours
    End Function

#End Region

  End Class

End Namespace
