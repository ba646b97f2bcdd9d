' Builds a deduction-detail query for a payroll report, with one PayrollReportView row per
' employee, pay month and deduction defined for the given cluster and property. Monthly payroll
' rows are first limited to those matching the caller's FilterView and paired with every deduction
' definition, so deductions an employee did not receive still produce a row. That set is then
' left-joined to the per-deduction payroll amounts, filtered by the month list and the two hide
' options, and projected into report rows.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Resources
Imports Stimulsoft.Report
Imports Raldano.Bayan.Reports
Imports System.Data.Entity
Imports System.Linq.Expressions
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Persistence.BusinessPersistence
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.ST
Imports System.Data.Entity.SqlServer
Namespace Bayan.Business.Reports
    Partial Public Module Helper
        ''' <summary>
        ''' HideZeroRecords drops whole employee-months whose TotalDeductions is zero or missing,
        ''' while HideZeroColumns drops single deduction rows whose own amount is zero or missing.
        ''' </summary>
        Public Function GetPayrollDedutionsDS(ByRef DataContext As DbContext, ByRef Lexicon As Lexicon, ByVal ClusterCode As String, ByVal PropertyCode As String _
                                              , ByVal DisplayAlternateNames As Boolean, ByVal HideZeroColumns As Boolean, ByVal HideZeroRecords As Boolean, ByVal PayMonthList As List(Of String), ByRef FilterView As IQueryable(Of FilterView)) As IQueryable(Of PayrollReportView)

            ' All three persistence objects are built on the caller's DataContext, so the joins
            ' below are composed against one context.
            Dim DeductionPersist As Raldano.Bayan.Persistence.DBContext.DeductionPrst = New Raldano.Bayan.Persistence.DBContext.DeductionPrst(DataContext)
            Dim MonthlyPayrollPersist As New Raldano.Bayan.Persistence.DBContext.MonthlyPayrollPrst(DataContext)
            Dim MonthlyPayrollDeductionPersist As New Raldano.Bayan.Persistence.DBContext.MonthlyPayrollDeductionPrst(DataContext)

            ' Every returned row carries this fixed code and the lexicon's "Deduction" text as its
            ' record type.
            Dim RecordTypeCode As Integer = 10
            Dim RecordTypeName As String = Lexicon.GetLexiconText("Deduction")

            Dim MonthlyPayrollData = MonthlyPayrollPersist.GetAll
            Dim DeductionList = DeductionPersist.GetAll

            ' The second From over DeductionList is a cross join: an employee-month with three
            ' deductions defined for the property yields three rows. The cluster and property
            ' tests on both sides keep only deductions of the requested property. A null
            ' TotalDeductions becomes 0, so the HideZeroRecords test later treats it as zero.
            Dim MDF =
                From MP In MonthlyPayrollData
                Join F In FilterView On MP.ClusterCode Equals F.ClusterCode _
                                    And MP.PropertyCode Equals F.PropertyCode _
                                    And MP.EmployeeNumber Equals F.EmployeeNumber _
                                    And MP.PayMonth Equals F.PayMonth
                From A In DeductionList
                Where _
                    MP.ClusterCode = ClusterCode _
                    And MP.PropertyCode = PropertyCode _
                    And A.ClusterCode = ClusterCode _
                    And A.PropertyCode = PropertyCode
                Select New With {.ClusterCode = MP.ClusterCode _
                                 , .PropertyCode = MP.PropertyCode _
                                 , .EmployeeNumber = MP.EmployeeNumber _
                                 , .PayMonth = MP.PayMonth _
                                 , .Calculated = MP.Calculated _
                                 , .EmployeeTypeCode = MP.EmployeeTypeCode _
                                 , .UnitID = MP.UnitID _
                                 , .Terminated = MP.Terminated _
                                 , .CurrencyCode = MP.CurrencyCode _
                                 , .DeductionCode = A.DeductionCode _
                                 , .DeductionName = If(DisplayAlternateNames, A.DeductionNameAlternate, A.DeductionName) _
                                 , .TotalDeductions = If(MP.TotalDeductions IsNot Nothing, MP.TotalDeductions, 0)}
            'end of the view part 1
            Dim View =
                From M In MDF
                Group Join MD In MonthlyPayrollDeductionPersist.GetAll
                On M.ClusterCode Equals MD.ClusterCode _
                And M.PropertyCode Equals MD.PropertyCode _
                And M.EmployeeNumber Equals MD.EmployeeNumber _
                And M.PayMonth Equals MD.PayMonth _
                And M.DeductionCode Equals MD.DeductionCode Into MDG = Group
                From MD In MDG.DefaultIfEmpty
                Where _
                    M.ClusterCode = ClusterCode _
                    AndAlso _
                    M.PropertyCode = PropertyCode _
                    And _
                    PayMonthList.Contains(M.PayMonth) _
                    And _
                    If(HideZeroRecords, M.TotalDeductions <> 0, True) _
                    And _
                    (If(HideZeroColumns = False, False, CBool(If(MD.TotalAmount IsNot Nothing, MD.TotalAmount, 0))) <> If(HideZeroColumns = False, True, False))
                Select New PayrollReportView With _
            {
                .ClusterCode = M.ClusterCode _
                , .PropertyCode = M.PropertyCode _
                , .EmployeeNumber = M.EmployeeNumber _
                , .UnitID = M.UnitID _
                , .RecordTypeCode = RecordTypeCode _
                , .RecordTypeName = RecordTypeName _
                , .DetailCode = M.DeductionCode _
                , .DetailName = M.DeductionName _
                , .Amount = If(MD IsNot Nothing AndAlso MD.TotalAmount IsNot Nothing, MD.TotalAmount.Value, 0) _
                , .PayMonth = M.PayMonth _
                , .CurrencyCode = M.CurrencyCode _
                , .Calculated = M.Calculated _
                , .Terminated = M.Terminated
            }
            ' View left-joins each MDF row to its MonthlyPayrollDeduction record through
            ' DefaultIfEmpty, so a row with no record still appears with Amount 0. The
            ' HideZeroColumns test compares two If results. When the option is off it reads False
            ' <> True, which keeps every row. When it is on it reads CBool(amount) <> False, so an
            ' amount of 0 or Nothing drops the row and 125.5 keeps it. The returned IQueryable
            ' only runs when enumerated, so DataContext must still be usable then.
            Return View
        End Function
    End Module
End Namespace
