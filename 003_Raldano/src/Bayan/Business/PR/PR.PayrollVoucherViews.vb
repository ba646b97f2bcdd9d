' Builds read-only views over the "P" payroll voucher for one cluster, property and pay month.
' GetPayrollVoucherView turns each detail line of the stored back-office voucher into a Payroll
' row. Each row combines the line's own apparent, vacation, end-of-service, gratuity and severance
' figures with the employee's current profile pay and the voucher's postings. The two difference
' views work from the monthly payroll records instead, filtered by the ExcludeTerminatedEmployees
' flag of the "P" voucher type setup. They report only employees whose actual total exceeds a
' comparison amount.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Interfaces.PR
Imports System.Transactions

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "View"

        ''' <summary>
        ''' Returns one Payroll row per voucher detail. The Actual section is filled from the
        ''' employee's current payroll profile (Basic), while the apparent, vacation,
        ''' end-of-service, gratuity and severance amounts are read straight from the detail line.
        ''' </summary>
        Public Function GetPayrollVoucherView(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.Payroll) Implements Interfaces.PR.IPR.GetPayrollVoucherView

            ' "P" selects the payroll voucher type, the same code the difference views pass to
            ' their setup lookup.
            Dim Voucher = GetBOVoucher(ClusterCode, PropertyCode, "P", PayMonth)
            If Voucher IsNot Nothing Then
                ' QueryAdminUnits, GetEmployeeProfilePayroll and QueryTCodes sit inside Let
                ' clauses, so they are called again for every detail line. When a nationality code
                ' matches no admin unit, that country description stays Nothing. TCodes holds the
                ' fund and project of every posting whose AccountingTCodeID matches a TCode.
                ' Account takes only the first posting's effective account and amount, or Nothing
                ' when the detail has no postings. That single Account and TCodes list are
                ' attached to Actual, Vacation, EndServiceWages, Gratuity and Severance alike, so
                ' every section shows the same account data.
                Return ( _
                         From D In Voucher.BOVoucherDetails _
                         Let Units = QueryAdminUnits() _
                         Let Country1 = Units.Where(Function(U) U.AdminUnitCode = D.EmployeeProfile.NationalityCode1).FirstOrDefault _
                         Let Country2 = Units.Where(Function(U) U.AdminUnitCode = D.EmployeeProfile.NationalityCode2).FirstOrDefault _
                         Let Basic = GetEmployeeProfilePayroll(ClusterCode, PropertyCode, D.EmployeeCode) _
                         Let Summary = New Views.HR.EmployeeProfile.SummarizedMainDetails With {.EmployeeNumber = D.EmployeeCode, .IqamaProfessionDesc = Basic.IqamaProfessionDesc, .IqamaNationalityDesc = Basic.IqamaNationalityDesc _
                                , .Country1Desc = If(Country1 Is Nothing, Nothing, Country1.Description), .Country2Desc = If(Country2 Is Nothing, Nothing, Country2.Description)} _
                         Let TCodes = ( _
                                        From POST In D.BOVoucherPostings _
                                        Join T In QueryTCodes(ClusterCode, PropertyCode) On POST.AccountingTCodeID Equals T.TCodeID _
                                        Select New Views.Setup.BackOffice.Mapping.TCode With {.DefaultFund = T.DefaultFund, .DefaultProject = T.DefaultProject} _
                                        ).ToList _
                         Let Account = ( _
                                        From POST In D.BOVoucherPostings _
                                        Select New Views.Setup.BackOffice.Mapping.Account With {.EffectiveAccount = POST.EffectiveAccount, .Amount = POST.Amount} _
                                        ).FirstOrDefault _
                         Let Actual = New Views.Payroll.Voucher.MainDetails With {
                                              .Salary = Basic.BasicSalary _
                                              , .Housing = Basic.Housing _
                                              , .Transportation = Basic.Transportation _
                                              , .Others = Basic.Others _
                                              , .Total = Basic.Total _
                                              , .SalaryAccounts = Account _
                                              , .SalaryTCodes = TCodes _
                                    } _
                             Select New Views.Payroll.Voucher.Payroll With {
                                .EmployeeCode = D.EmployeeCode _
                                , .PayMonth = PayMonth _
                                , .EmployeeName = D.EmployeeProfile.EmployeeName _
                                , .QID = D.EmployeeProfile.QID _
                                , .Profession = D.EmployeeProfile.Profession _
                                , .BasicDetails = Summary _
                                , .HiringDate = D.HiringDate, .TerminationDate = D.TerminationDate _
                                , .TerminationReason = D.TerminationReason, .CancelTermination = D.CancelTermination _
                                , .ApparentSalary = D.GrandSalary, .ApparentHousing = D.Housing, .ApparentTransportation = D.Transportation _
                                , .ApparentFood = D.Food, .ApparentPhone = D.Phone, .ApparentCommission = D.Commission _
                                , .ApparentTotal = D.GrandApparentTotal, .PayModeActual = D.PayModeActual, .Actual = Actual _
                                    , .VacationOpening = D.VacationOpening, .VacationDue = D.VacationDue, .VacationTaken = D.VacationTaken _
                                    , .VacationAverage = D.VacationAverage _
                                    , .PayModeVacation = D.PayModeVacation, .Vacation = New Views.Payroll.Voucher.MainDetails With {
                                                .Salary = D.ASLVacationSalary _
                                                , .Housing = D.ASLVacationHousing _
                                                , .Transportation = D.ASLVacationTransportation _
                                                , .Others = D.ASLVacationOthers _
                                                , .Total = D.ASLTotalVacationWages _
                                                , .SalaryAccounts = Account _
                                                , .SalaryTCodes = TCodes _
                                     }, .VacationSalary = D.ASLTotalVacationWages _
                                    , .EndServiceWages = New Views.Payroll.Voucher.MainDetails With {
                                                .Salary = D.EndServiceSalary _
                                                , .Housing = D.EndServiceHousing _
                                                , .Transportation = D.EndServiceTransportation _
                                                , .Others = D.EndServiceOthers _
                                                , .Total = D.EndServiceTotalWages _
                                                , .SalaryAccounts = Account _
                                                , .SalaryTCodes = TCodes _
                                    }, .Gratuity = New Views.Payroll.Voucher.MainDetails With {
                                                .Salary = D.GratuitySalary _
                                                , .Housing = D.GratuityHousing _
                                                , .Transportation = D.GratuityTransportation _
                                                , .Others = D.GratuityOthers _
                                                , .Total = D.GratuityTotalWages _
                                                , .SalaryAccounts = Account _
                                                , .SalaryTCodes = TCodes _
                                    }, .Severance = New Views.Payroll.Voucher.SeverancePayMainDetails With {
                                                .Salary = D.SeveranceSalary _
                                                , .Housing = D.SeveranceHousing _
                                                , .Transportation = D.SeveranceTransportation _
                                                , .Others = D.SeveranceOthers _
                                                , .Total = D.SeveranceTotalWages _
                                                , .SalaryAccounts = Account _
                                                , .SalaryTCodes = TCodes _
                                                , .CurrentTotal = D.SeveranceCurrentTotalWages _
                                                , .CurrentHousing = D.SeveranceCurrentHousing _
                                    }, .LeftWorkDays = D.LeftWorkDays, .LeftDaysValue = D.LeftDaysValue _
                                    , .LastPayrollDate = D.LastPayrollDate, .CalcWorkDays = D.CalcWorkDays} _
                             ).ToList
            Else
                ' A missing voucher yields an empty list rather than Nothing, so callers can
                ' enumerate the result without a null check.
                Return New List(Of Views.Payroll.Voucher.Payroll)
            End If

        End Function

#End Region

#Region "Payroll Voucher - Variance View"

        ''' <summary>
        ''' Lists employees whose actual total pay is larger than the sum of their actual salary,
        ''' housing and transportation. For example, a total of 5000 with salary 3000, housing 1000
        ''' and transportation 500 gives a deduction of 4500 and a variance of 500. If the three
        ''' parts add up to 5000 or more, the employee is left out.
        ''' </summary>
        Public Function GetPayrollVoucherDifferenceViewAgainstEmployee(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference) Implements Interfaces.PR.IPR.GetPayrollVoucherDifferenceViewAgainstEmployee

            ' The voucher type setup is read on each call. When its ExcludeTerminatedEmployees
            ' flag is set, monthly payroll rows marked Terminated are dropped; otherwise every row
            ' for the month is kept.
            Dim ExcludeTerminatedEmployees = GetST().GetBOVoucherTypeSetup(ClusterCode, PropertyCode, "P").ExcludeTerminatedEmployees

            Dim MonthlyPayroll = ( _
                                        From M As Entities.MonthlyPayroll In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth) _
                                        Where (ExcludeTerminatedEmployees = False OrElse M.Terminated = False) _
                                        Select M _
                                 ).AsEnumerable

            ' The employee name comes from GetEmployeeProfilePayroll. It is called only for rows
            ' that pass the Where filter, because the Let clause follows it.
            Return ( _
                    From M In MonthlyPayroll _
                    Let Actual = M.Actual.Total _
                    Let Deduction = M.Actual.Salary + M.Actual.Housing + M.Actual.Transportation _
                    Where Actual > Deduction _
                    Let PM = GetEmployeeProfilePayroll(ClusterCode, PropertyCode, M.EmployeeCode) _
                    Select New Views.Payroll.Voucher.PayrollDifference With {.EmployeeCode = M.EmployeeCode, .EmployeeName = PM.EmployeeName, .PayMonth = PayMonth _
                            , .Actual = Actual, .Deduction = Deduction _
                            , .Variance = Actual - Deduction} _
                 ).ToList
        End Function

        ''' <summary>
        ''' Compares each employee's actual total pay with the amount of a paid vacation that
        ''' affects due salary in the same month, and lists those whose total is still higher. For
        ''' example, an actual total of 6000 against a vacation amount of 4000 gives a variance of
        ''' 2000, and the row is kept. A vacation amount of 6000 or more gives a variance of zero or
        ''' less, and the row is dropped.
        ''' </summary>
        Public Function GetPayrollVoucherDifferenceViewAgainstVacation(ClusterCode As String, PropertyCode As String, PayMonth As String) As List(Of Entities.Extensions.Views.Payroll.Voucher.PayrollDifference) Implements Interfaces.PR.IPR.GetPayrollVoucherDifferenceViewAgainstVacation

            ' Same terminated-employee rule as the employee variance view, read from the "P"
            ' voucher type setup.
            Dim ExcludeTerminatedEmployees = GetST().GetBOVoucherTypeSetup(ClusterCode, PropertyCode, "P").ExcludeTerminatedEmployees

            Dim MonthlyPayroll = ( _
                                        From M As Entities.MonthlyPayroll In GetMonthlyPayrolls(ClusterCode, PropertyCode, PayMonth) _
                                        Where (ExcludeTerminatedEmployees = False OrElse M.Terminated = False) _
                                        Select M _
                                 ).AsEnumerable

            ' Only vacations whose type is both paid and affecting due salary are compared. This
            ' query is deferred, so it is enumerated again by each Any and FirstOrDefault below,
            ' for every payroll row.
            Dim MonthlyVacations = From V As Entities.MonthlyPayrollVacation In GetMonthlyPayrollVacations(ClusterCode, PropertyCode, PayMonth) _
                                   Where V.VacationType.Paid AndAlso V.VacationType.AffectsDueSalary

            ' The Any test excludes employees with no qualifying vacation before any amount is
            ' taken. When an employee has several qualifying vacation rows, only the first amount
            ' found is used, not their sum. Variance is computed from the raw amount.
            ' VacationAmount, which fills the Vacation column, uses GetValueOrDefault, so an empty
            ' amount appears there as zero.
            Return ( _
                    From M In MonthlyPayroll _
                    Where (From MV In MonthlyVacations Where MV.EmployeeCode = M.EmployeeCode).Any _
                    Let __Vacation = (From MV In MonthlyVacations Where MV.EmployeeCode = M.EmployeeCode Select MV.Amount).FirstOrDefault _
                    Let Actual = M.Actual.Total _
                    Let Variance = Actual - __Vacation _
                    Let VacationAmount = __Vacation.GetValueOrDefault _
                    Where Variance > 0 _
                    Let PM = GetEmployeeProfilePayroll(ClusterCode, PropertyCode, M.EmployeeCode) _
                    Select New Views.Payroll.Voucher.PayrollDifference With {.EmployeeCode = M.EmployeeCode, .EmployeeName = PM.EmployeeName, .PayMonth = PayMonth _
                            , .Actual = Actual, .Vacation = VacationAmount _
                            , .Variance = Variance} _
                 ).ToList
        End Function

#End Region

    End Class


End Namespace
