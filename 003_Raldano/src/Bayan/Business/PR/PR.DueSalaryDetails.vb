' Builds the due-salary lines of a payroll voucher for one cluster, property and pay month.
' Due-salary mapping rules from the ST manager are matched to the month's payroll employees by
' GetBOEmployeesRule. Each matched employee is then either posted through UpdateVoucherDetails or,
' when it has no debit account, written to the error log through InsertBOErrorLog. When hour
' export is on, the attendance setup, daily sheets and overtime for the month are loaded once
' before the loop and turned into an hours figure for each employee. The voucher and both record
' counters are passed by reference, so changes the callees make reach the caller.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Linq.Expressions
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Entities.Extensions.SystemViews
Imports Raldano.Core
Imports System.Runtime.CompilerServices

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR



        ''' <summary>
        ''' Adds one voucher detail line per matched employee whose due salary is non-zero, using
        ''' the supplied collections only to resolve which rule fits each employee.
        ''' </summary>
        Private Sub CreateDueSalaryDetails(ByVal STManager As Interfaces.ST.IST,
                                        ByVal ClusterCode As String,
                                        ByVal PropertyCode As String,
                                        ByVal PayMonth As String,
                                        ByVal MonthlyPayrolls As List(Of MonthlyPayroll),
                                        ByVal UnitCollections As IQueryable(Of SystemCollection),
                                        ByVal OccupationCollections As IQueryable(Of SystemCollection),
                                        ByVal GradeCollections As IQueryable(Of SystemCollection),
                                        ByVal EmployeeTypeCollections As IQueryable(Of SystemCollection),
                                        ByVal EmployeeCollections As IQueryable(Of SystemCollection),
                                        ByRef BOVoucher As BOVoucher,
                                    ByVal BOTCodeSources As List(Of BOTCodeSource),
                                            ExportWorkingHoursInPayrollVoucher As Boolean,
                                       ByRef RecordNumber As Integer,
                                        ByRef ErrorRecordNumber As Integer)
            ' Stays 0 when hour export is off, and is only read when it is on.
            Dim WeeklyWorkingHours As Decimal = 0

            ' Both queries stay Nothing unless hour export is on, and the loop reads them only
            ' under the same flag.
            Dim TKDailySheet As System.Linq.IQueryable(Of Raldano.Bayan.Entities.TKDailySheet) = Nothing
            Dim Overtimes As System.Linq.IQueryable(Of Raldano.Bayan.Entities.Overtime) = Nothing
            If ExportWorkingHoursInPayrollVoucher Then
                WeeklyWorkingHours = STManager.GetAttendanceSetup(ClusterCode, PropertyCode).WeeklyWorkingHours
                TKDailySheet = GetTKDailySheetForPayrollVoucher(ClusterCode, PropertyCode, PayMonth)
                Overtimes = GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth)

            End If


            ' Rules with an empty debit account are dropped, and the rest are ordered by rule
            ' number before matching. The credit account and T-values are set to Nothing, so only
            ' the debit side comes from the mapping.
            Dim BODueSalaryMappings = STManager.GetBODueSalaryMappings(ClusterCode, PropertyCode).Where(Function(y) Not String.IsNullOrEmpty(y.DBAccountNumber)).OrderBy(Function(x) x.RuleNumber) _
                .Select(Function(R) New BOMappingRule With {
                                                                     .EmployeeNumber = R.EmployeeNumber,
                                                                     .EmployeeTypeCode = R.EmployeeTypeCode,
                                                                     .EmployeeTypeCollectionID = R.EmployeeTypeCollectionID,
                                                                     .GradeCode = R.GradeCode,
                                                                     .GradeCollectionID = R.GradeCollectionID,
                                                                     .OccupationCode = R.OccupationCode,
                                                                     .OccupationCollectionID = R.OccupationCollectionID,
                                                                     .RuleNumber = R.RuleNumber,
                                                                     .UnitID = R.UnitID,
                                                                     .UnitCollectionID = R.UnitCollectionID,
                                                                     .DBAccountNumber = R.DBAccountNumber,
                                                                     .DBTValues = R.DBTValues,
                                                                     .EmployeeCollectionID = R.EmployeeCollectionID,
                                                             .CRAccountNumber = Nothing,
                                                             .CRTvalues = Nothing
                                                                    })
            ' Uses the payroll-details-by-employee mode and leaves all other optional sources as
            ' Nothing.
            Dim BOEmployeeRuleMappings As List(Of BOVoucherEmployeeMappingRule) = GetBOEmployeesRule(MonthlyPayrolls, BODueSalaryMappings, UnitCollections, OccupationCollections, GradeCollections, EmployeeTypeCollections, EmployeeCollections, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, BOVoucherMappingModes.PayrollDetailsByEmployeeMapping, False)


            For Each VoucherEmployee In BOEmployeeRuleMappings
                ' Takes the first payroll record with the same employee number, so any further
                ' records for that employee are ignored.
                Dim MonthlyPayroll = MonthlyPayrolls.Where(Function(e) e.EmployeeNumber = VoucherEmployee.MonthlyPayroll.EmployeeNumber).FirstOrDefault


                Dim DueSalary As Decimal = 0
                DueSalary = MonthlyPayroll.DueSalary

                Dim Description As String = "Due salary"

                Dim OvertimeHours As System.Nullable(Of Decimal) = Nothing
                ' When the matched rule gives no debit account, the hours and the posting are
                ' skipped and the employee goes to the error log under ErrorRecordNumber instead.
                If VoucherEmployee.DBAccountNumber IsNot Nothing Then
                    If ExportWorkingHoursInPayrollVoucher Then
                        ' Counts rows rather than summing hours, so each daily sheet row counts as
                        ' one worked day.
                        Dim WorkingHours = TKDailySheet.Where(Function(D) D.EmployeeNumber = VoucherEmployee.MonthlyPayroll.EmployeeNumber).Count()


                        Dim EmployeeOvertimes = Overtimes.Where(Function(x) x.EmployeeNumber = VoucherEmployee.MonthlyPayroll.EmployeeNumber)
                        Dim overtime As Decimal = 0
                        ' Checks for rows before calling Sum, so an employee with no overtime rows
                        ' keeps 0.
                        If EmployeeOvertimes.Count() > 0 Then
                            overtime = EmployeeOvertimes.Sum(Function(y) y.OTHours)
                        End If


                        ' Applies the daily share of the weekly hours to each day, then adds
                        ' overtime. For example, 42 weekly hours, 20 rows and 5.5 overtime hours
                        ' give 6 × 20 + 5.5 = 125.5.
                        OvertimeHours = If(ExportWorkingHoursInPayrollVoucher, ((WeeklyWorkingHours / 7) * WorkingHours) + overtime, 0)

                        ' Rounds to two decimals, with halves rounded away from zero, so 125.555
                        ' becomes 125.56.
                        OvertimeHours = Math.Round(OvertimeHours.GetValueOrDefault(), 2, MidpointRounding.AwayFromZero)


                    End If

                    ' The sign of the due salary selects the third argument to
                    ' UpdateVoucherDetails. A due salary of exactly zero adds no line and no error
                    ' entry.
                    If DueSalary > 0 Then

                        UpdateVoucherDetails(STManager, VoucherEmployee, False, False, DueSalary, Description, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, Nothing, OvertimeHours, False)
                    ElseIf DueSalary < 0 Then

                        ' A negative amount is passed on unchanged. The only difference from the
                        ' positive call is the True flag.
                        UpdateVoucherDetails(STManager, VoucherEmployee, True, False, DueSalary, Description, RecordNumber, BOVoucher, Nothing, BOTCodeSources, Nothing, Nothing, OvertimeHours, False)
                    End If
                Else

                    'Move this employee to Error Log
                    InsertBOErrorLog(VoucherEmployee.MonthlyPayroll.ClusterCode, VoucherEmployee.MonthlyPayroll.PropertyCode, VoucherEmployee.MonthlyPayroll.EmployeeNumber, BOVoucher.VoucherTypeCode, VoucherEmployee.MonthlyPayroll.PayMonth, ErrorRecordNumber, DueSalary, Description, BOVoucher)
                End If
            Next


        End Sub

    End Class
End Namespace
