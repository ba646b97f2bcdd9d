Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping

Namespace Bayan.Business.PR

    ''' <summary>
    ''' The unit types of the admin units (AdminUnit.UNITTYPE) that the accrual vacation voucher view
    ''' (PR.AccrualVoucherViews) tells apart: a unit of the group type is the root of its branch.
    ''' </summary>
    Friend NotInheritable Class SharedGeneralSetupServices
        Public Const ENTITIES_ADMINUNITTYPE_UNITTYPE_GROUP As String = "GROUP"
    End Class

    ''' <summary>
    ''' The employee of a voucher line as the payroll voucher view (PR.PayrollVoucherViews) reads it.
    ''' </summary>
    Public Class VoucherEmployeeProfile
        Public Property EmployeeName As String
        Public Property QID As String
        Public Property Profession As String
        Public Property NationalityCode1 As String
        Public Property NationalityCode2 As String
    End Class

    ''' <summary>
    ''' One posting of a voucher line (PR.PayrollVoucherViews): the line's account and signed amount under one of its
    ''' T-codes.
    ''' </summary>
    Public Class VoucherPosting
        Public Property AccountingTCodeID As String
        Public Property EffectiveAccount As String
        Public Property Amount As Decimal?
    End Class

    ''' <summary>
    ''' An employee's payroll profile (PR.PayrollVoucherViews): names of the profession and nationality, and the pay
    ''' split into salary, transportation (the property's transportation allowance), housing (no
    ''' allowance of the Bayan setup is marked as housing, so it is 0), the other allowances and the
    ''' total.
    ''' </summary>
    Public Class EmployeeProfilePayroll
        Public Property EmployeeName As String
        Public Property IqamaProfessionDesc As String
        Public Property IqamaNationalityDesc As String
        Public Property BasicSalary As Decimal?
        Public Property Housing As Decimal?
        Public Property Transportation As Decimal?
        Public Property Others As Decimal?
        Public Property Total As Decimal?
    End Class

    ''' <summary>
    ''' The employee details of a voucher line as the accrual vacation voucher view (PR.AccrualVoucherViews) reads them:
    ''' the employee's admin unit, his job title, and the same at the property's level.
    ''' </summary>
    Public Class VoucherEmployeeBasicDetails
        Public Property PARENTADMINUNIT As String
        Public Property JOBTITLE As String
        Public Property EmployeeProperty As VoucherEmployeeBasicDetails
    End Class

    Public Class VoucherEmployeeProfileView
        Public Property BasicDetails As VoucherEmployeeBasicDetails
    End Class

    ''' <summary>
    ''' The views of a back-office voucher line and of a month's payroll that the voucher views
    ''' (PR.AccrualVoucherViews, PR.BOVoucher, PR.UpdateVoucherDetails, PR.PayrollVoucherViews) read as members of the line or the payroll.
    ''' </summary>
    Public Module VoucherDetailViews

        ''' <summary>
        ''' The line as a voucher view line: the employee, the account with the line's T-codes, the
        ''' amounts, hours, text and currency.
        ''' </summary>
        <Extension()>
        Public Function GetVoucherDetailsView(ByVal Detail As BOVoucherDetail) As IEnumerable(Of Views.Payroll.Voucher.MainDetails)
            Dim Account As New Account With {.AccountNumber = Detail.AccountNumber, .TValues = Detail.TValues,
                                             .AccountName = If(Detail.BOAccount Is Nothing, Nothing, Detail.BOAccount.AccountName),
                                             .AccountNameAlternate = If(Detail.BOAccount Is Nothing, Nothing, Detail.BOAccount.AccountNameAlternate)}
            Dim Line As New Views.Payroll.Voucher.MainDetails(Detail.MainDetailsSummarized, Detail, Enums.CreditDebit.None, Detail.BOVoucherDetailsTCodeListOf(Detail.ClusterCode, Detail.PropertyCode), Account)
            Line.CreditDebit = If(Detail.CRAmount <> 0, Enums.CreditDebit.Credit, If(Detail.DBAmount <> 0, Enums.CreditDebit.Debit, Enums.CreditDebit.None))
            Return New List(Of Views.Payroll.Voucher.MainDetails) From {Line}
        End Function

        ''' <summary>
        ''' The employee of the line's payroll, summarized; only the number when the line has no employee.
        ''' </summary>
        <Extension()>
        Public Function MainDetailsSummarized(ByVal Detail As BOVoucherDetail) As SummarizedMainDetails
            If Detail.MonthlyPayroll IsNot Nothing AndAlso Detail.MonthlyPayroll.Employee IsNot Nothing Then
                Return New SummarizedMainDetails(Detail.MonthlyPayroll.Employee)
            End If
            Return New SummarizedMainDetails With {.EmployeeNumber = Detail.EmployeeNumber}
        End Function

        ''' <summary>
        ''' The T-codes and values that the line's TValues holds.
        ''' </summary>
        <Extension()>
        Public Function BOVoucherDetailsTCodeListOf(ByVal Detail As BOVoucherDetail, ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of TCode)
            Return Business.ST.ST.ReadTValues(Detail.TValues).Select(Function(V) New TCode With {.TCodeName = V.Key, .TCodeValue = V.Value}).ToList
        End Function

        ''' <summary>
        ''' The line's postings: its account and signed amount (debit positive) under each of its T-codes.
        ''' </summary>
        <Extension()>
        Public Function BOVoucherPostings(ByVal Detail As BOVoucherDetail) As List(Of VoucherPosting)
            Return Business.ST.ST.ReadTValues(Detail.TValues).Keys.Select(Function(Code) New VoucherPosting With {
                        .AccountingTCodeID = Code, .EffectiveAccount = Detail.AccountNumber, .Amount = Detail.DBAmount - Detail.CRAmount}).ToList
        End Function

        ''' <summary>
        ''' The employee of the line's payroll: full name, national number, occupation, and his
        ''' nationality with a second one of his nationalities where he has one.
        ''' </summary>
        <Extension()>
        Public Function EmployeeProfile(ByVal Detail As BOVoucherDetail) As VoucherEmployeeProfile
            Dim Employee As Employee = If(Detail.MonthlyPayroll Is Nothing, Nothing, Detail.MonthlyPayroll.Employee)
            If Employee Is Nothing Then Return New VoucherEmployeeProfile
            Return New VoucherEmployeeProfile With {
                .EmployeeName = Employee.EmployeeFullName,
                .QID = Employee.NationalNumber,
                .Profession = If(Employee.UnitOccupation Is Nothing OrElse Employee.UnitOccupation.Occupation Is Nothing, Nothing, Employee.UnitOccupation.Occupation.OccupationName),
                .NationalityCode1 = Employee.NationalityCode,
                .NationalityCode2 = Employee.EmployeeNationalities.Select(Function(N) N.NationalityCode).FirstOrDefault(Function(N) N <> Employee.NationalityCode)}
        End Function

        ''' <summary>
        ''' The month's actual pay of the payroll line: basic salary, transportation allowance, housing
        ''' (0, as in EmployeeProfilePayroll), the other allowances, and the gross salary as the total.
        ''' </summary>
        <Extension()>
        Public Function Actual(ByVal Payroll As MonthlyPayroll) As Views.Payroll.Voucher.MainDetails
            Dim Transportation As Decimal = Payroll.MonthlyPayrollAllowances.Where(Function(A) IsTransportation(A.Allowance)).Sum(Function(A) A.AllowanceAmount.GetValueOrDefault)
            Return New Views.Payroll.Voucher.MainDetails With {
                .Salary = Payroll.BasicSalary.GetValueOrDefault,
                .Transportation = Transportation,
                .Housing = 0D,
                .Others = Payroll.TotalAllowances.GetValueOrDefault - Transportation,
                .Total = Payroll.GrossSalary.GetValueOrDefault}
        End Function

        ''' <summary>
        ''' Whether the allowance is its property's transportation allowance (significant key TRN).
        ''' </summary>
        Friend Function IsTransportation(ByVal Allowance As Entities.Allowance) As Boolean
            Return Allowance IsNot Nothing AndAlso Allowance.PropertySignificantAllowances.Any(Function(S) S.AllowanceKey = Constants.SignificantAllowance_Transportation)
        End Function

    End Module

    Partial Public Class PR

#Region "Voucher views: lookups"

        ''' <summary>
        ''' The employee (by number; the object id of the line is not a key of the Bayan store) with his
        ''' admin unit code and job title.
        ''' </summary>
        Private Function GetEmployeeProfilesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ObjectID As String, ByVal EmployeeNumber As String) As List(Of VoucherEmployeeProfileView)
            Return (From E In DataContext.Set(Of Employee)()
                    Where E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber).AsEnumerable _
                   .Select(Function(E)
                               Dim JobTitle As String = If(E.UnitOccupation Is Nothing OrElse E.UnitOccupation.Occupation Is Nothing, Nothing, E.UnitOccupation.Occupation.OccupationName)
                               Dim UnitCode As String = If(E.UnitOccupation Is Nothing OrElse E.UnitOccupation.AdminUnit Is Nothing, Nothing, E.UnitOccupation.AdminUnit.UnitCode)
                               Dim Details As New VoucherEmployeeBasicDetails With {.PARENTADMINUNIT = UnitCode, .JOBTITLE = JobTitle}
                               Details.EmployeeProperty = New VoucherEmployeeBasicDetails With {.PARENTADMINUNIT = UnitCode, .JOBTITLE = JobTitle}
                               Return New VoucherEmployeeProfileView With {.BasicDetails = Details}
                           End Function).ToList
        End Function

        ''' <summary>
        ''' The admin unit of the given code; Nothing when none has it.
        ''' </summary>
        Private Function GetAdminUnit(ByVal UnitCode As String) As AdminUnit
            Return DataContext.Set(Of AdminUnit)().FirstOrDefault(Function(U) U.UnitCode = UnitCode)
        End Function

        ''' <summary>
        ''' The voucher lines of the employee in the voucher of the given type, year and month that
        ''' carry the given cost centres.
        ''' </summary>
        Private Function GetVoucherLines(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String,
                                         ByVal VoucherType As String, ByVal Year As String, ByVal Month As String,
                                         ByVal CostCenter1 As String, ByVal CostCenter2 As String, ByVal CostCenter3 As String,
                                         ByVal CostCenter4 As String, ByVal CostCenter5 As String) As List(Of BOVoucherDetail)
            Return (From D In DataContext.Set(Of BOVoucherDetail)()
                    Where D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.VoucherTypeCode = VoucherType AndAlso D.EmployeeNumber = EmployeeNumber AndAlso
                          D.COSTCENTER1 = CostCenter1 AndAlso D.COSTCENTER2 = CostCenter2 AndAlso D.COSTCENTER3 = CostCenter3 AndAlso
                          D.COSTCENTER4 = CostCenter4 AndAlso D.COSTCENTER5 = CostCenter5).AsEnumerable _
                   .Where(Function(D) D.BOVoucher IsNot Nothing AndAlso D.BOVoucher.YEAR = Year AndAlso D.BOVoucher.MONTH = Month).ToList
        End Function

        Private Function GetTCodesForVoucher(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ObjectID As String, ByVal EmployeeNumber As String,
                                             ByVal VoucherType As String, ByVal Year As String, ByVal Month As String,
                                             ByVal CostCenter1 As String, ByVal CostCenter2 As String, ByVal CostCenter3 As String,
                                             ByVal CostCenter4 As String, ByVal CostCenter5 As String) As List(Of TCode)
            Dim Line As BOVoucherDetail = GetVoucherLines(ClusterCode, PropertyCode, EmployeeNumber, VoucherType, Year, Month, CostCenter1, CostCenter2, CostCenter3, CostCenter4, CostCenter5).FirstOrDefault
            Return If(Line Is Nothing, New List(Of TCode), GetST().GetTCodesFromXML(ClusterCode, PropertyCode, Line.TValues))
        End Function

        Private Function GetVoucherAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal ObjectID As String, ByVal EmployeeNumber As String,
                                           ByVal VoucherType As String, ByVal Year As String, ByVal Month As String,
                                           ByVal CostCenter1 As String, ByVal CostCenter2 As String, ByVal CostCenter3 As String,
                                           ByVal CostCenter4 As String, ByVal CostCenter5 As String) As List(Of Account)
            Return GetVoucherLines(ClusterCode, PropertyCode, EmployeeNumber, VoucherType, Year, Month, CostCenter1, CostCenter2, CostCenter3, CostCenter4, CostCenter5) _
                .Select(Function(D) GetAccount(ClusterCode, PropertyCode, D.AccountNumber)).ToList
        End Function

        ''' <summary>
        ''' The employee summarized with the month's figures of the headcount voucher: whether he
        ''' joined in the month, and the month's cost of him to the company (gross salary, or the
        ''' basic salary when the month has no payroll for him yet).
        ''' </summary>
        Private Function GetSummarizedMainDetailsObject_IndependentMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String) As SummarizedMainDetails
            Dim Payroll As MonthlyPayroll = DataContext.Set(Of MonthlyPayroll)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.PayMonth = PayMonth AndAlso M.EmployeeNumber = EmployeeNumber)
            Dim Employee As Employee = If(Payroll IsNot Nothing AndAlso Payroll.Employee IsNot Nothing, Payroll.Employee,
                                          DataContext.Set(Of Employee)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber))
            If Employee Is Nothing Then Return New SummarizedMainDetails With {.EmployeeNumber = EmployeeNumber}
            Dim Summary As New SummarizedMainDetails(Employee)
            If Payroll IsNot Nothing AndAlso Payroll.PayrollMonth IsNot Nothing Then
                Summary.IsNewJoiner = Employee.StartDate >= Payroll.PayrollMonth.FirstDate AndAlso Employee.StartDate <= Payroll.PayrollMonth.LastDate
                Summary.NetCostToCompany = Payroll.GrossSalary.GetValueOrDefault
            Else
                Summary.NetCostToCompany = Employee.CurrentBasicSalary.GetValueOrDefault
            End If
            Return Summary
        End Function

        ''' <summary>
        ''' The T-codes of the property's back-office setup, valued from the first voucher line posted
        ''' to the account.
        ''' </summary>
        Private Function GetTCodes(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String) As List(Of TCode)
            Dim TValues As String = DataContext.Set(Of BOVoucherDetail)() _
                .Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.AccountNumber = AccountNumber) _
                .Select(Function(D) D.TValues).FirstOrDefault
            Return GetST().GetTCodesFromXML(ClusterCode, PropertyCode, TValues)
        End Function

        ''' <summary>
        ''' The back-office account of the number, with its names; only the number when the property
        ''' has no such account.
        ''' </summary>
        Private Function GetAccount(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal AccountNumber As String) As Account
            Dim BOAccount As BOAccount = DataContext.Set(Of BOAccount)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso A.AccountNumber = AccountNumber)
            Return New Account With {.AccountNumber = AccountNumber,
                                     .AccountName = If(BOAccount Is Nothing, Nothing, BOAccount.AccountName),
                                     .AccountNameAlternate = If(BOAccount Is Nothing, Nothing, BOAccount.AccountNameAlternate)}
        End Function

        ''' <summary>
        ''' The admin units, loaded (the payroll voucher view looks them up by code per line).
        ''' </summary>
        Private Function QueryAdminUnits() As List(Of AdminUnit)
            Return DataContext.Set(Of AdminUnit)().ToList
        End Function

        ''' <summary>
        ''' The T-code setups of the property.
        ''' </summary>
        Private Function QueryTCodes(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of BOTCodeSetup)
            Return DataContext.Set(Of BOTCodeSetup)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode).ToList
        End Function

        ''' <summary>
        ''' The employee's payroll profile from his current record: name, occupation and nationality
        ''' names, basic salary and his current allowances split as EmployeeProfilePayroll says.
        ''' </summary>
        Private Function GetEmployeeProfilePayroll(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As EmployeeProfilePayroll
            Dim Employee As Employee = DataContext.Set(Of Employee)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber)
            If Employee Is Nothing Then Return New EmployeeProfilePayroll
            Dim Allowances = Employee.EmployeeAllowances.Where(Function(A) A.StartDate <= Date.Today AndAlso (Not A.EndDate.HasValue OrElse A.EndDate.Value >= Date.Today)).ToList
            Dim Transportation As Decimal = Allowances.Where(Function(A) VoucherDetailViews.IsTransportation(A.Allowance)).Sum(Function(A) A.AllowanceAmount)
            Dim AllAllowances As Decimal = Allowances.Sum(Function(A) A.AllowanceAmount)
            Dim Basic As Decimal = Employee.CurrentBasicSalary.GetValueOrDefault
            Return New EmployeeProfilePayroll With {
                .EmployeeName = Employee.EmployeeFullName,
                .IqamaProfessionDesc = If(Employee.UnitOccupation Is Nothing OrElse Employee.UnitOccupation.Occupation Is Nothing, Nothing, Employee.UnitOccupation.Occupation.OccupationName),
                .IqamaNationalityDesc = If(Employee.Country Is Nothing, Nothing, Employee.Country.CountryName),
                .BasicSalary = Basic,
                .Transportation = Transportation,
                .Housing = 0D,
                .Others = AllAllowances - Transportation,
                .Total = Basic + AllAllowances}
        End Function

#End Region

    End Class

End Namespace
