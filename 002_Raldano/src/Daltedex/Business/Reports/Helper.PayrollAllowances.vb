' Builds a query of allowance lines for a payroll report, one row per employee, pay month and
' allowance. Monthly payroll rows, narrowed by the caller's filter view, are paired with every
' allowance defined for the same cluster and property. They are then left-joined to the recorded
' monthly allowance amounts, so an allowance an employee did not receive can still appear with a
' zero amount. Option flags drop rows by pay month, allowance kind and zero values, and each
' remaining row is shaped into the shared report view.
Imports Raldano.Daltedex.Resources
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Business.TR
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.ST

Namespace Daltedex.Business.Reports
Partial Public Module Helper


    ''' <summary>
    ''' Amount is the recorded allowance total, or 0 when no record matches. AllowanceType 1 keeps
    ''' allowances whose InKind is false or unset, 2 keeps in-kind ones, and 3 keeps both. Only
    ''' months listed in PayMonthList are returned, so an empty list yields no rows.
    ''' </summary>
    Public Function GetPayrollAllowancesDS(ByRef DataContext As DbContext,
                                  ByRef Lexicon As Lexicon,
                                  ClusterCode As String,
                                  PropertyCode As String,
                                  DisplayAlternateNames As Boolean,
                                  HideZeroColumns As Boolean,
                                  HideZeroRecords As Boolean,
                                  AllowanceType As AllowanceType,
                                  PayMonthList As List(Of String),
                                  ByRef FilterView As IQueryable(Of FilterView)) As IQueryable(Of PayrollReportView)
        ' All three persistence objects are built on the same DataContext, so their GetAll queries
        ' can be combined into one query.
        Dim EmployeeMonthlyPayrollPrst As _
        New MonthlyPayrollPrst(DataContext)
        Dim MonthlyPayrollAllowance = New Persistence.DBContext.MonthlyPayrollAllowancePrst(DataContext)
        Dim AllowancePersistence = New Persistence.DBContext.AllowancePrst(DataContext)
        ' Every returned row carries this record type code and the localized "Allowance" label,
        ' which is looked up once here rather than per row.
        Dim RecordTypeCode = 7
        Dim RecordTypeName = Lexicon.GetLexiconText("Allowance")

        Dim MonthlyPayrollQuery = EmployeeMonthlyPayrollPrst.GetAll
        Dim AllowanceQuery = AllowancePersistence.GetAll


        ' The From A clause joins only on cluster and property, so each payroll month is repeated
        ' once per allowance; for example, 2 employee-months and 5 allowances give 10 rows. Null
        ' totals become 0 here so the zero-record test below can add and compare them.
        Dim AllowancePayrollQuery = From MP In MonthlyPayrollQuery
                                    Join F In FilterView _
                                    On MP.ClusterCode Equals F.ClusterCode And
                                       MP.PropertyCode Equals F.PropertyCode And
                                       MP.EmployeeNumber Equals F.EmployeeNumber And
                                       MP.PayMonth Equals F.PayMonth
                                    From A In AllowanceQuery
                                    Where
                                    MP.ClusterCode = A.ClusterCode And MP.PropertyCode = A.PropertyCode And
                                    MP.ClusterCode = ClusterCode And MP.PropertyCode = PropertyCode And
                                    A.ClusterCode = ClusterCode And A.PropertyCode = PropertyCode
                                    Select New AllowancePayrollReportView With
                                 {.ClusterCode = MP.ClusterCode,
                                  .PropertyCode = MP.PropertyCode,
                                  .EmployeeNumber = MP.EmployeeNumber,
                                  .PayMonth = MP.PayMonth,
                                  .EmployeeTypeCode = MP.EmployeeTypeCode,
                                  .UnitID = MP.UnitID,
                                  .Terminated = MP.Terminated,
                                  .CurrencyCode = MP.CurrencyCode,
                                  .AllowanceCode = A.AllowanceCode,
                                  .AllowanceName = If(DisplayAlternateNames, A.AllowanceNameAlternate, A.AllowanceName),
                                  .InKind = A.Inkind,
                                  .Calculated = MP.Calculated,
                                  .TotalAllowances = If(MP.TotalAllowances.HasValue, MP.TotalAllowances, 0),
                                  .TotalInKindAllowances = If(MP.TotalInkindAllowances.HasValue, MP.TotalInkindAllowances, 0)
                                  }




        ' Group Join with DefaultIfEmpty keeps each employee-allowance pair even when no monthly
        ' allowance record matches. With HideZeroColumns off, the first test reads False <> True
        ' and passes every row; with it on, it reads CBool(amount) <> False, so only nonzero
        ' amounts survive. With HideZeroRecords on, the payroll totals decide instead: an
        ' employee-month with TotalAllowances 0 and TotalInKindAllowances 150 is dropped for type
        ' 1 but kept for types 2 and 3.
        Dim MonthlyPayrollAllowanceQuery = From M In AllowancePayrollQuery
                                           Group Join MA In MonthlyPayrollAllowance.GetAll _
                                           On M.ClusterCode Equals MA.ClusterCode And
                                              M.PropertyCode Equals MA.PropertyCode And
                                              M.EmployeeNumber Equals MA.EmployeeNumber And
                                              M.PayMonth Equals MA.PayMonth And
                                              M.AllowanceCode Equals MA.AllowanceCode _
                                           Into MAG = Group
                                           From MA In MAG.DefaultIfEmpty
                                           Where M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode And
                                                 PayMonthList.Contains(M.PayMonth) And
                                                 (If(HideZeroColumns = False, False, CBool(If(MA.TotalAmount.HasValue, MA.TotalAmount, 0))) <> If(HideZeroColumns = False, True, False)) AndAlso
                                                 (AllowanceType = 3 Or (AllowanceType = 2 And M.InKind.HasValue AndAlso M.InKind.Value) Or (AllowanceType = 1 And (Not M.InKind.HasValue OrElse Not M.InKind.Value))) And
                                                 (Not HideZeroRecords Or (HideZeroRecords And AllowanceType = 3 And M.TotalInKindAllowances + M.TotalAllowances <> 0) Or (HideZeroRecords And AllowanceType = 1 And M.TotalAllowances <> 0) Or (HideZeroRecords And AllowanceType = 2 And M.TotalInKindAllowances <> 0))
                                           Select New PayrollReportView With {
                                                            .ClusterCode = M.ClusterCode,
                                                            .PropertyCode = M.PropertyCode,
                                                            .EmployeeNumber = M.EmployeeNumber,
                                                            .UnitID = M.UnitID,
                                                            .RecordTypeCode = RecordTypeCode,
                                                            .RecordTypeName = RecordTypeName,
                                                            .DetailCode = M.AllowanceCode,
                                                            .DetailName = M.AllowanceName,
                                                            .Amount = If(MA IsNot Nothing AndAlso MA.TotalAmount.HasValue, MA.TotalAmount.Value, 0),
                                                            .PayMonth = M.PayMonth,
                                                            .CurrencyCode = M.CurrencyCode,
                                                            .Calculated = M.Calculated,
                                                            .Terminated = M.Terminated}

        ' The query is returned without being enumerated, so when it runs depends on the caller,
        ' and the context must still be open at that time.
        Return MonthlyPayrollAllowanceQuery

    End Function

End Module
End Namespace
