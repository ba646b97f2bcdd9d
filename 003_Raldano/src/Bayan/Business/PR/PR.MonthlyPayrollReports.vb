' Builds payroll voucher report rows for the PR business manager. Two query methods read voucher
' lines, one from the back-office voucher details and one from the resharing details, and keep
' only lines whose financial group code is "11". Each kept line is projected into a
' Voucher.MainDetails carrying employee, admin-unit hierarchy, account and currency data, and the
' two projections are the same field for field. Optional filters are then chained onto the query:
' payroll ID pattern, exact payroll period, employee number, and unit with or without its level-1
' and level-2 parents. Only the back-office method adds a month range and the FilterRecord step.
#Region "Imports"

Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Core
Imports System.Transactions
Imports System.Linq.Expressions
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.TK
Imports System.Data.Entity


#End Region


Namespace Bayan.Business.PR

    Partial Public Class PR

        Inherits BusinessManagerBase

        Implements IPR

#Region "New Logic For Testing"

        ''' <summary>
        ''' Returns report rows for back-office vouchers, one row per voucher line. Lines without an
        ''' employee number still appear, with every employee field Nothing, UnitID 0 and no level
        ''' units; lines without an account number get no account names. Level1Unit and Level2Unit
        ''' come from GetST.GetParentAdminUnits on the payroll's admin unit, picked with
        ''' SingleOrDefault. So a parent chain holding two units at the same level makes the query
        ''' throw, and a missing level leaves its ID at 0. GetAdditionalTCodes is evaluated inside
        ''' the query for each row and attached to that row's Account. WorkingHours falls back to 0
        ''' when empty.
        ''' </summary>
        Public Function MonthlyPayrollReportTemp(
        FromMonth As DateTime?,
        ToMonth As DateTime?,
        EmployeeNumber As String,
        UnitID As Integer?,
        PayrollID As String,
        ComponentGroupCode As String,
        FromDate As DateTime?,
        ToDate As DateTime?,
        HiraricalUnitID As Boolean,
        IncludeAllEmployeeTypes As Boolean,
        IncludePayrollComponentCode As Boolean,
        filterRecord As Boolean) As IEnumerable(Of Voucher.MainDetails) Implements IPR.MonthlyPayrollReportTemp



            ' Month bounds compare Year*100+Month keys, so the day of month is ignored. Month 12
            ' of year N gives N*100+12, which is below (N+1)*100+1 for month 1 of the next year,
            ' and a FromMonth on any day of month 3 admits every payroll of month 3. PayrollID is
            ' matched with VB Like, so wildcards such as * or ? select several payrolls. The four
            ' period comparisons together require the payroll's FromDate and ToDate to equal the
            ' given ones exactly. The check is skipped when filterRecord is True, or when either
            ' date is Nothing, since Convert.ToString then yields an empty string.
            Dim vouchers = (From Voucher In GetPR.GetBOVoucherDetails
                            Where Voucher.FinancialGroupCode = "11" AndAlso
                                  (FromMonth Is Nothing OrElse Voucher.MonthlyPayroll.Year * 100 + Voucher.MonthlyPayroll.Month >= FromMonth.Value.Year * 100 + FromMonth.Value.Month) AndAlso
                                  (ToMonth Is Nothing OrElse Voucher.MonthlyPayroll.Year * 100 + Voucher.MonthlyPayroll.Month <= ToMonth.Value.Year * 100 + ToMonth.Value.Month) AndAlso
                                  (String.IsNullOrEmpty(PayrollID) OrElse Voucher.MonthlyPayrollID Like PayrollID) AndAlso
                                  (String.IsNullOrEmpty(Convert.ToString(FromDate)) OrElse String.IsNullOrEmpty(Convert.ToString(ToDate)) OrElse filterRecord OrElse
                                   (Voucher.MonthlyPayroll.FromDate <= FromDate AndAlso Voucher.MonthlyPayroll.ToDate <= ToDate AndAlso Voucher.MonthlyPayroll.FromDate >= FromDate AndAlso Voucher.MonthlyPayroll.ToDate >= ToDate))
                            Let HiraricalAdminunits = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, GetST.GetParentAdminUnits(Voucher.MonthlyPayroll.AdminUnit))
                            Let Level1Unit = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, HiraricalAdminunits.SingleOrDefault(Function(Unit) Unit.UnitLevel = 1))
                            Let Level2Unit = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, HiraricalAdminunits.SingleOrDefault(Function(Unit) Unit.UnitLevel = 2))
                            Let EmployeeBasicDetails = New Views.HR.EmployeeProfile.BasicDetails With {.EmployeeNumber = Voucher.EmployeeNumber}
                            Let EmployeeMainDetails = New SummarizedMainDetails With
                                {
                                    .EmployeeBasicDetails = EmployeeBasicDetails,
                                    .EmployeeTypeCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeTypeCode),
                                    .EmployeeTypeName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeType.EmployeeTypeName),
                                    .EmployeeTypeNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeType.EmployeeTypeNameAlternate),
                                    .GradeCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.GradeCode),
                                    .GradeName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Grade.GradeName),
                                    .GradeNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Grade.GradeNameAlternate),
                                    .OccupationCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationCode),
                                    .OccupationName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Occupation.OccupationName),
                                    .OccupationNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Occupation.OccupationNameAlternate),
                                    .StartDate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.StartDate),
                                    .TerminationDate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.TerminationDate),
                                    .UnitID = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), 0, Voucher.MonthlyPayroll.Employee.UnitID),
                                    .UnitName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName),
                                    .UnitNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate),
                                    .Level1UnitID = If(Level1Unit Is Nothing, 0, Level1Unit.UnitID),
                                    .Level1UnitName = If(Level1Unit Is Nothing, Nothing, Level1Unit.UnitName),
                                    .Level1UnitNameAlternate = If(Level1Unit Is Nothing, Nothing, Level1Unit.UnitNameAlternate),
                                    .Level2UnitID = If(Level2Unit Is Nothing, 0, Level2Unit.UnitID),
                                    .Level2UnitName = If(Level2Unit Is Nothing, Nothing, Level2Unit.UnitName),
                                    .Level2UnitNameAlternate = If(Level2Unit Is Nothing, Nothing, Level2Unit.UnitNameAlternate)
                                }
                            Let TCOdes = GetPR.GetAdditionalTCodes
                            Let Account = New Account With
                                {
                                    .TCodeValues = TCOdes,
                                    .AccountNumber = Voucher.AccountNumber,
                                    .AccountName = If(String.IsNullOrEmpty(Voucher.AccountNumber), Nothing, Voucher.BOAccount.AccountName),
                                    .AccountNameAlternate = If(String.IsNullOrEmpty(Voucher.AccountNumber), Nothing, Voucher.BOAccount.AccountNameAlternate)
                                }
                            Let VoucherMainDetails = New Voucher.MainDetails With
                                {
                                    .EmployeeMainDetails = EmployeeMainDetails,
                                    .Account = Account,
                                    .CRAmount = Voucher.CRAmount,
                                    .DBAmount = Voucher.DBAmount,
                                    .WorkingHours = If(Not Voucher.WorkingHours.HasValue, 0, Voucher.WorkingHours),
                                    .RecordDescription = Voucher.RecordDescription,
                                    .CurrencyCode = Voucher.CurrencyCode,
                                    .CurrencyName = Voucher.Currency.CurrencyName,
                                    .CurrencyNameAlternate = Voucher.Currency.CurrencyNameAlternate,
                                    .RecordNumber = Voucher.RecordNumber
                                }
                            Select VoucherMainDetails).AsQueryable


            ' When filterRecord is set, the exact-period check in the query is bypassed, and the
            ' projected rows are passed through the FilterRecord extension.
            If filterRecord Then
                vouchers = vouchers.FilterRecord
            End If

            ' Matches the projected employee number exactly. Once a number is given, lines that
            ' carry no employee number cannot match and drop out.
            If Not String.IsNullOrEmpty(EmployeeNumber) Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.EmployeeBasicDetails.EmployeeNumber = EmployeeNumber)
            End If

            ' A UnitID that is Nothing, zero or negative skips unit filtering, because comparing
            ' Nothing yields no True value for the If. In hierarchical mode a row matches on its
            ' employee's own unit or on its level-1 or level-2 parent unit. For example, with
            ' UnitID 7, an employee in unit 12 whose level-2 parent is 7 is kept. Rows with an
            ' empty employee number carry 0 in all three IDs, so any positive UnitID excludes
            ' them.
            If UnitID > 0 AndAlso HiraricalUnitID Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level1UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level2UnitID = UnitID)
            ElseIf UnitID > 0 AndAlso Not HiraricalUnitID Then
                ' Non-hierarchical mode tests only the employee's UnitID, which is read from the
                ' employee record. This differs from the payroll's admin unit, which is where the
                ' level-1 and level-2 units come from.
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID)
            End If

            If UnitID > 0 AndAlso HiraricalUnitID Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level1UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level2UnitID = UnitID)
            ElseIf UnitID > 0 AndAlso Not HiraricalUnitID Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID)
            End If

            If filterRecord = True Then
                vouchers = vouchers.FilterRecord
            End If


            ' Each filter only chains another Where onto the query, and nothing here enumerates
            ' it. The projection, the parent-unit lookups and the T-code calls therefore run when
            ' the caller iterates the result.
            Return vouchers
        End Function

        ''' <summary>
        ''' Produces the same row shape as MonthlyPayrollReportTemp, built from the resharing
        ''' details instead of the back-office voucher details. It has no month range and no
        ''' FilterRecord step, so the exact-period check is its only date filter, and that check is
        ''' skipped only when FromDate or ToDate is Nothing.
        ''' </summary>
        Public Function MonthlyPayrollReportResharingTemp(
        EmployeeNumber As String,
        UnitID As Integer?,
        PayrollID As String,
        ComponentGroupCode As String,
        FromDate As DateTime?,
        ToDate As DateTime?,
        HiraricalUnitID As Boolean,
        IncludeAllEmployeeTypes As Boolean,
        IncludePayrollComponentCode As Boolean) As IEnumerable(Of Voucher.MainDetails) Implements IPR.MonthlyPayrollReportResharingTemp

            ' The Let chain repeats the back-office projection. Employee fields are Nothing, with
            ' UnitID 0, for lines without an employee number. Level-1 and level-2 units come from
            ' SingleOrDefault over the parents of the payroll's admin unit, and
            ' GetAdditionalTCodes is attached to each row's Account. Like on PayrollID accepts VB
            ' wildcard patterns, and the four period comparisons reduce to equality of the
            ' payroll's FromDate and ToDate with the arguments.
            Dim vouchers = (From Voucher In GetPR.GetResharingDetails
                            Where Voucher.FinancialGroupCode = "11" AndAlso
                                  (String.IsNullOrEmpty(PayrollID) OrElse Voucher.MonthlyPayrollID Like PayrollID) AndAlso
                                  (String.IsNullOrEmpty(Convert.ToString(FromDate)) OrElse String.IsNullOrEmpty(Convert.ToString(ToDate)) OrElse
                                   (Voucher.MonthlyPayroll.FromDate <= FromDate AndAlso Voucher.MonthlyPayroll.ToDate <= ToDate AndAlso Voucher.MonthlyPayroll.FromDate >= FromDate AndAlso Voucher.MonthlyPayroll.ToDate >= ToDate))
                            Let HiraricalAdminunits = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, GetST.GetParentAdminUnits(Voucher.MonthlyPayroll.AdminUnit))
                            Let Level1Unit = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, HiraricalAdminunits.SingleOrDefault(Function(Unit) Unit.UnitLevel = 1))
                            Let Level2Unit = If(String.IsNullOrWhiteSpace(Voucher.EmployeeNumber), Nothing, HiraricalAdminunits.SingleOrDefault(Function(Unit) Unit.UnitLevel = 2))
                            Let EmployeeBasicDetails = New Views.HR.EmployeeProfile.BasicDetails With {.EmployeeNumber = Voucher.EmployeeNumber}
                            Let EmployeeMainDetails = New SummarizedMainDetails With
                                {
                                    .EmployeeBasicDetails = EmployeeBasicDetails,
                                    .EmployeeTypeCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeTypeCode),
                                    .EmployeeTypeName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeType.EmployeeTypeName),
                                    .EmployeeTypeNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.EmployeeType.EmployeeTypeNameAlternate),
                                    .GradeCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.GradeCode),
                                    .GradeName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Grade.GradeName),
                                    .GradeNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Grade.GradeNameAlternate),
                                    .OccupationCode = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationCode),
                                    .OccupationName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Occupation.OccupationName),
                                    .OccupationNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.OccupationGrade.Occupation.OccupationNameAlternate),
                                    .StartDate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.StartDate),
                                    .TerminationDate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.TerminationDate),
                                    .UnitID = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), 0, Voucher.MonthlyPayroll.Employee.UnitID),
                                    .UnitName = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitName),
                                    .UnitNameAlternate = If(String.IsNullOrEmpty(Voucher.EmployeeNumber), Nothing, Voucher.MonthlyPayroll.Employee.UnitOccupation.AdminUnit.UnitNameAlternate),
                                    .Level1UnitID = If(Level1Unit Is Nothing, 0, Level1Unit.UnitID),
                                    .Level1UnitName = If(Level1Unit Is Nothing, Nothing, Level1Unit.UnitName),
                                    .Level1UnitNameAlternate = If(Level1Unit Is Nothing, Nothing, Level1Unit.UnitNameAlternate),
                                    .Level2UnitID = If(Level2Unit Is Nothing, 0, Level2Unit.UnitID),
                                    .Level2UnitName = If(Level2Unit Is Nothing, Nothing, Level2Unit.UnitName),
                                    .Level2UnitNameAlternate = If(Level2Unit Is Nothing, Nothing, Level2Unit.UnitNameAlternate)
                                }
                            Let TCOdes = GetPR.GetAdditionalTCodes
                            Let Account = New Account With
                                {
                                    .TCodeValues = TCOdes,
                                    .AccountNumber = Voucher.AccountNumber,
                                    .AccountName = If(String.IsNullOrEmpty(Voucher.AccountNumber), Nothing, Voucher.BOAccount.AccountName),
                                    .AccountNameAlternate = If(String.IsNullOrEmpty(Voucher.AccountNumber), Nothing, Voucher.BOAccount.AccountNameAlternate)
                                }
                            Let VoucherMainDetails = New Voucher.MainDetails With
                                {
                                    .EmployeeMainDetails = EmployeeMainDetails,
                                    .Account = Account,
                                    .CRAmount = Voucher.CRAmount,
                                    .DBAmount = Voucher.DBAmount,
                                    .WorkingHours = If(Not Voucher.WorkingHours.HasValue, 0, Voucher.WorkingHours),
                                    .RecordDescription = Voucher.RecordDescription,
                                    .CurrencyCode = Voucher.CurrencyCode,
                                    .CurrencyName = Voucher.Currency.CurrencyName,
                                    .CurrencyNameAlternate = Voucher.Currency.CurrencyNameAlternate,
                                    .RecordNumber = Voucher.RecordNumber
                                }
                            Select VoucherMainDetails).AsQueryable


            ' This runs after projection, so the test is on the projected employee number; rows
            ' without one are removed whenever EmployeeNumber is given.
            If Not String.IsNullOrEmpty(EmployeeNumber) Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.EmployeeBasicDetails.EmployeeNumber = EmployeeNumber)
            End If

            ' Follows the same unit rules as the back-office report. A Nothing or non-positive
            ' UnitID disables the filter, and hierarchical mode also accepts a match on the
            ' level-1 or level-2 parent ID. Rows with an empty employee number have all three IDs
            ' at 0, so they never match.
            If UnitID > 0 AndAlso HiraricalUnitID Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level1UnitID = UnitID OrElse Voucher.EmployeeMainDetails.Level2UnitID = UnitID)
            ElseIf UnitID > 0 AndAlso Not HiraricalUnitID Then
                vouchers = vouchers.Where(Function(Voucher) Voucher.EmployeeMainDetails.UnitID = UnitID)
            End If

            ' Returned without enumeration; the resharing details are read and projected when the
            ' caller iterates.
            Return vouchers
        End Function

#End Region

    End Class

End Namespace
