' Holds the overtime part of the payroll business class. It reads overtime rows through the
' persistence layer, builds and checks new overtime entities, turns rows into sheet view objects,
' and keeps the employee's accrued-overtime vacation credit in step with a month's rows. Queries
' start from OvertimePrst.GetAll on the shared DataContext and stay deferred until a caller
' materialises them, so the month query is reused and narrowed by the Fixed filter and by the
' accrued-days total. New entities come from InstantiateOvertime, which hands the non-key fields
' to SetOvertimeEntityData. ValidateOvertimeInsert then runs the field checks before the
' duplicate-key lookup. The vacation helpers reach HR and ST through GetHR and GetST and pass the
' caller's Commit flag to each HR insert or delete.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Core.Framework.Extensions
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions.Payroll
Imports Raldano.Bayan.Entities.Extensions
Imports System.Transactions



Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements Interfaces.PR.IPR

#Region "Overloaded Methods"

        ''' <summary>
        ''' Looks up one overtime row by its five-part key: cluster, property, OT date, document
        ''' number and employee number. SingleOrDefault returns Nothing when no row matches and
        ''' throws if more than one does. ValidateOvertimeInsert relies on the Nothing case to
        ''' recognise a new row.
        ''' </summary>
        Private Function GetOvertime(ByVal ClusterCode As String, ByVal Propertycode As String, ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Overtime

            Dim OvertimePrst As Raldano.Bayan.Persistence.DBContext.OvertimePrst = New Raldano.Bayan.Persistence.DBContext.OvertimePrst(DataContext)

            Dim OvertimeEntityQry = OvertimePrst.GetAll

            Dim OvertimeQry = From Overtime In OvertimeEntityQry _
                            Where Overtime.ClusterCode = ClusterCode _
                            AndAlso Overtime.PropertyCode = Propertycode _
                            AndAlso Overtime.OTDate = OvertimeDate _
                            AndAlso Overtime.DocumentNumber = DocumentNumber _
                            AndAlso Overtime.EmployeeNumber = EmployeeNumber

            Dim OvertimeEntity As Overtime = OvertimeQry.SingleOrDefault

            Return (OvertimeEntity)

        End Function

        ''' <summary>
        ''' Returns the first overtime row of the whole set, with no filter or ordering, or Nothing
        ''' when there are no rows.
        ''' </summary>
        Private Function GetOvertime() As Overtime

            Dim OvertimePrst As OvertimePrst = New OvertimePrst(DataContext)

            Dim OvertimeEntity As Overtime = OvertimePrst.GetAll.FirstOrDefault
            Return (OvertimeEntity)

        End Function
#End Region

#Region "Methods"


        ''' <summary>
        ''' Narrows the month query to rows whose Fixed flag is False. The filter is added to the
        ''' still-deferred query, so it runs in the same store query as the cluster, property and
        ''' month conditions.
        ''' </summary>
        Private Function GetOvertimewithCalculatedRateByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Overtime)

            Dim OvertimeQry = GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            Dim OvertimeCalculatedRateQry = From X In OvertimeQry _
               Where X.Fixed = False

            Return OvertimeCalculatedRateQry

        End Function

        ''' <summary>
        ''' Builds the query for every overtime row of one cluster, property and pay month without
        ''' running it, so callers can add further conditions. PayMonth is compared as a string, so
        ''' it has to match the stored text exactly.
        ''' </summary>
        Private Function GetOvertimeByPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As IQueryable(Of Overtime)

            Dim OvertimePrst As New OvertimePrst(DataContext)

            Dim OvertimeEntityQry = OvertimePrst.GetAll

            Dim OvertimeQry = From Overtime In OvertimeEntityQry _
                            Where Overtime.ClusterCode = ClusterCode _
                            AndAlso Overtime.PropertyCode = PropertyCode _
                            AndAlso Overtime.PayMonth = PayMonth
            Return OvertimeQry

        End Function

        Private Function CreateOvertimeSheetView(ByVal OvertimeQry As IQueryable(Of Overtime)) As List(Of Views.Payroll.Sheets.Overtime)

            ' AsEnumerable makes the projection into view objects run in memory, and ToList runs
            ' it once here. AccruedDays receives the Let value, OTHours multiplied by PayRate, so
            ' 3 hours at a pay rate of 40 gives 120. Every other field is copied across under the
            ' same name.
            Dim OvertimeSheet = (From Overtime In OvertimeQry.AsEnumerable _
                                 Let PayRate = Overtime.OTHours * Overtime.PayRate _
                                 Select New Views.Payroll.Sheets.Overtime With _
                                        {.ClusterCode = Overtime.ClusterCode, _
                                        .PropertyCode = Overtime.PropertyCode, _
                                        .PayMonth = Overtime.PayMonth, _
                                        .AccruedDays = PayRate, _
                                        .OTDate = Overtime.OTDate, _
                                        .DocumentNumber = Overtime.DocumentNumber, _
                                        .EmployeeNumber = Overtime.EmployeeNumber, _
                                        .OTTypeCode = Overtime.OTTypeCode, _
                                        .OTRate = Overtime.OTRate, _
                                        .OTHours = Overtime.OTHours, _
                                        .PayRate = Overtime.PayRate, _
                                        .CompansationMethodID = Overtime.CompansationMethodID, _
                                        .TimeKeepingPostingID = Overtime.TimeKeepingPostingID, _
                                        .AddedByTK = Overtime.AddedByTK
                                         }).ToList

            Return OvertimeSheet

        End Function

        ''' <summary>
        ''' Adds one system-generated credit vacation holding the employee's accrued overtime days
        ''' for the month, adjusted by DiffernecOvertimeDays.
        ''' </summary>
        Private Sub InsertOvertimeEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal OvertimeVacationTypeCode As String, ByVal StartDate As Date, ByVal PayMonth As String, ByVal DiffernecOvertimeDays As Decimal, ByVal Commit As Boolean)

            ' The total of the stored rows plus the passed difference gives the days to credit.
            ' For example, 15 accrued plus a difference of 5 gives 20.
            Dim TotalOvertimeDays As Decimal = GetTotalAccruedOvertimeDays(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
            TotalOvertimeDays += DiffernecOvertimeDays

            ' A zero total inserts nothing, as with 5 accrued and a difference of -5. A negative
            ' total is still inserted, as a record with Credit set.
            If TotalOvertimeDays <> 0 Then
                Dim EmployeeVacationEntity As EmployeeVacation = New EmployeeVacation With
                    {.ClusterCode = ClusterCode, _
                    .PropertyCode = PropertyCode, _
                    .EmployeeNumber = EmployeeNumber, _
                    .VacationTypeCode = OvertimeVacationTypeCode, _
                    .StartDate = StartDate, _
                    .VacationDays = TotalOvertimeDays, _
                    .Credit = True, _
                    .AddedBySystem = True, _
                    .AddedByTK = False, _
                    .AdjustmentFlag = "T"}
                ' The employee entity is fetched because the HR insert takes it alongside the
                ' vacation, and Commit is passed straight through from the caller.
                Dim Employee As Employee = GetHR().GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

                GetHR.InsertEmployeeVacation(Employee, EmployeeVacationEntity, Nothing, False, False, Commit)
            End If
        End Sub

        Private Sub DeleteOvertimeEmployeeVacations(ByVal Employee As Employee, ByVal StartDate As Date, ByVal Commit As Boolean)

            ' The vacation type to remove comes from the property's attendance setup, not from a
            ' parameter. Only vacations of its AccruedMultipleVacationTypeCode are touched.
            Dim AttendanceSetupEntity = GetST().GetAttendanceSetup(Employee.ClusterCode, Employee.PropertyCode)
            ' The matching vacations are copied to a list first, so the loop does not enumerate
            ' Employee.EmployeeVacations directly while entries are deleted. Only the vacation dated
            ' StartDate, the last day of the pay month being rebuilt, is taken; earlier months' stay.
            Dim AccruedMultipleTypes = (From T As EmployeeVacation In Employee.EmployeeVacations _
                                                     Where T.VacationTypeCode = AttendanceSetupEntity.AccruedMultipleVacationTypeCode AndAlso T.StartDate = StartDate).ToList

            For Each EmployeeVacation As EmployeeVacation In AccruedMultipleTypes
                ' Each delete is given the same Commit flag the caller passed in.
                GetHR().DeleteEmployeeVacation(EmployeeVacation, Nothing, False, Commit)
            Next
        End Sub


        ''' <summary>
        ''' Builds an unsaved overtime entity. The key fields are set in the initializer, and the
        ''' remaining fields go through SetOvertimeEntityData so they are filled in one place.
        ''' Nothing is validated or stored here.
        ''' </summary>
        Private Function InstantiateOvertime(
            ByVal ClusterCode As String,
            ByVal PropertyCode As String,
            ByVal PayMonth As String,
            ByVal OTDate As Date,
            ByVal DocumentNumber As String,
            ByVal EmployeeNumber As String,
            ByVal OTTypeCode As String,
            ByVal OTRate As Decimal,
            ByVal OTHours As Decimal,
            ByVal PayRate As Decimal,
            ByVal CompensationMethodID As Integer,
            ByVal TimeKeepingPostingID As Integer?,
            ByVal AddedByTK As Boolean,
            ByVal Fixed As Boolean,
            ByVal Commit As Boolean) As Overtime

            Dim OvertimeEntity = New Raldano.Bayan.Entities.Overtime With _
            {.ClusterCode = ClusterCode, _
            .PropertyCode = PropertyCode, _
            .OTDate = OTDate, _
            .DocumentNumber = DocumentNumber, _
            .EmployeeNumber = EmployeeNumber}

            SetOvertimeEntityData(OvertimeEntity, PayMonth, OTTypeCode, OTRate, OTHours, PayRate, CompensationMethodID, TimeKeepingPostingID, AddedByTK, Fixed)

            Return (OvertimeEntity)

        End Function


        ' ReSharper disable once UnusedParameter.Local
        Private Sub SetOvertimeEntityData(ByVal OvertimeEntity As Overtime, ByVal PayMonth As String, ByVal OTTypeCode As String, ByVal OTRate As Decimal, ByVal OTHours As Decimal, ByVal PayRate As Decimal, ByVal CompensationMethodID As Integer, ByVal TimeKeepingPostingID As Integer?, ByVal AddedByTK As Boolean, ByVal Fixed As Boolean)

            OvertimeEntity.PayMonth = PayMonth
            OvertimeEntity.OTTypeCode = OTTypeCode
            OvertimeEntity.OTRate = OTRate
            OvertimeEntity.OTHours = OTHours
            OvertimeEntity.PayRate = PayRate
            OvertimeEntity.CompansationMethodID = CompensationMethodID
            OvertimeEntity.Fixed = Fixed

            ' Accrued takes the result of the comparison, so it is True only when
            ' CompensationMethodID is 2. GetTotalAccruedOvertimeDays counts only rows where it is
            ' True, so this flag decides whether a row adds vacation days.
            OvertimeEntity.Accrued = CompensationMethodID = 2

        End Sub

        Private Sub ValidateOvertimeInsert(ByVal Overtime As Overtime)

            ' The field checks run first, so the duplicate lookup always receives a complete key.
            ' A stored row with the same five key fields raises DuplicateKeyException, reported
            ' against EmployeeNumber.
            ValidateOvertime(Overtime)
            Dim OvertimeEntity = GetOvertime(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.OTDate, Overtime.DocumentNumber, Overtime.EmployeeNumber)

            If OvertimeEntity IsNot Nothing Then
                Throw New DuplicateKeyException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
            End If

        End Sub

        ''' <summary>
        ''' Checks the fields in a fixed order and throws on the first failure, so each call raises
        ''' at most one exception, naming the offending property.
        ''' </summary>
        Private Sub ValidateOvertime(ByVal Overtime As Overtime)

            If String.IsNullOrEmpty(Overtime.ClusterCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.ClusterCode))
            End If

            If String.IsNullOrEmpty(Overtime.PropertyCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PropertyCode))
            End If

            If String.IsNullOrEmpty(Overtime.PayMonth) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.PayMonth))
            End If

            ' A Date cannot be Nothing, so this compares against the default Date value, and an
            ' unset OTDate fails here.
            If Overtime.OTDate = Nothing Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Date)(Function(T) T.OTDate))
            End If

            If String.IsNullOrEmpty(Overtime.DocumentNumber) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.DocumentNumber))
            End If

            If String.IsNullOrEmpty(Overtime.EmployeeNumber) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.EmployeeNumber))
            End If

            If String.IsNullOrEmpty(Overtime.OTTypeCode) Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, String)(Function(T) T.OTTypeCode))
            End If

            ' The HasValue check comes before the range check and before GetValueOrDefault below,
            ' so a missing rate is reported as required, not as invalid.
            If Not Overtime.OTRate.HasValue Then
                Throw New RequiredFieldException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
            End If

            If Overtime.OTRate <= 0 Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(T) T.OTRate))
            End If

            If Overtime.OTHours <= 0 Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(T) T.OTHours))
            End If

            ' PayRate must equal exactly the rate HR computes for this employee, month, date and
            ' OT rate. Any difference, even one from rounding, raises InvalidValueException, so
            ' the value has to come from the same HR calculation to pass.
            If Overtime.PayRate <> GetHR.GetOvertimePayRate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber, Overtime.OTRate.GetValueOrDefault) Then
                Throw New InvalidValueException(Raldano.Core.MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(T) T.PayRate))
            End If

            ' The payroll month check runs last, only after every required field and both rates
            ' have passed.
            ValidatePayrollMonthTransactionByDate(Overtime.ClusterCode, Overtime.PropertyCode, Overtime.PayMonth, Overtime.OTDate, Overtime.EmployeeNumber)

        End Sub

        ''' <summary>
        ''' Returns the vacation days the employee has earned from accrued overtime in the month.
        ''' Each row contributes its PayRate divided by its OT type's DivideRateBy.
        ''' </summary>
        Private Function GetTotalAccruedOvertimeDays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As Decimal

            Dim OvertimeQry = GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            ' ToList loads the employee's rows for the month, so the Accrued and OTType checks and
            ' the sum below run in memory. They read OTType through each row's navigation
            ' property.
            Dim OvertimeDayQry = (From Overtime In OvertimeQry _
                                        Where Overtime.EmployeeNumber = EmployeeNumber).ToList

            ' Rows whose type has a zero DivideRateBy are dropped, so the sum below never divides
            ' by zero.
            OvertimeDayQry = OvertimeDayQry.Where(Function(T) T.Accrued AndAlso T.OTType.DivideRateBy <> 0).ToList

            ' For example, rows with PayRate 120 and 40 and a DivideRateBy of 8 give 15 + 5 = 20.
            ' With no rows left, the sum is 0.
            Return OvertimeDayQry.Sum(Function(S) S.PayRate / S.OTType.DivideRateBy)
        End Function
#End Region

    End Class
End Namespace
