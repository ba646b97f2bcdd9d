' Supplies the payslip report with its custom data sources and the relations that join them,
' overriding two abstract properties and one count from MonthlyPayrollBase. GetCustomDatasource
' builds eleven source objects from the report's shared state (DataContext, FilterCriteiraObj,
' Lexicon, DesignView, FilterView), and GetCustomRelationList links them by name. In those
' relations "Payslip" hangs under "Employee", and each of the nine other detail sources hangs
' under both "Employee" and "Payslip". Every link uses the same monthly payroll key columns on
' both sides.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Payslip
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.MonthlyPayroll

Namespace Bayan.Business.Reports
Partial Public Class PayslipReport
    Inherits MonthlyPayrollBase

#Region " Abstract Members "

    ''' <summary>
    ''' Each read of this property does fresh work: it calls CreatePayMonthList again and builds new
    ''' source objects. Callers that read it twice get two separate sets of instances.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
        Get

            Dim customDatasourcesList = New List(Of CustomReport.DataSource.Base.Base)
            ' This call comes before ConsideredPayrollMonths is first read on the next line. Keep
            ' that order so the monthly payroll source receives whatever value the call leaves
            ' there.
            CreatePayMonthList(PeriodEnum.ByPayMonth)
            ' This is the only source built from ConsideredPayrollMonths. It takes neither
            ' FilterCriteiraObj nor DesignView, while the ten sources below take both in the same
            ' argument order.
            Dim MonthlyPayrollDatasource = New MonthlyPayrollBasicDetails(DataContext, FilterCriteiraObj.CommonVeriables, ConsideredPayrollMonths, Lexicon) With {.FilterView = Me.FilterView}
            ' The initializer sets FilterView after the constructor runs, so the constructor
            ' itself still sees the source's own default FilterView. The same holds for every
            ' source built here.
            Dim PayslipReportDatasource = New Payslip(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim VacationDatasource = New Vacation(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim VacationBalanceDatasource = New VacationBalance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim PaidVacationDatasource = New PaidVacation(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim AllowanceDatasource = New Allowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim InkindAllowanceDatasource = New InkindAllowance(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim DeductionDatasource = New Deduction(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim OvertimeDatasource = New Overtime(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim BankTransferDatasource = New BankTransfer(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}
            Dim AnnualVacationDatasource = New AnnualVacation(DataContext, FilterCriteiraObj.CommonVeriables, Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = Me.FilterView}

            ' The list order differs from the construction order: Payslip is added first and the
            ' monthly payroll details second. Anything that reads the list by position depends on
            ' this order.
            customDatasourcesList.Add(PayslipReportDatasource)
            customDatasourcesList.Add(MonthlyPayrollDatasource)
            customDatasourcesList.Add(VacationDatasource)
            customDatasourcesList.Add(VacationBalanceDatasource)
            customDatasourcesList.Add(PaidVacationDatasource)
            customDatasourcesList.Add(AllowanceDatasource)
            customDatasourcesList.Add(InkindAllowanceDatasource)
            customDatasourcesList.Add(DeductionDatasource)
            customDatasourcesList.Add(OvertimeDatasource)
            customDatasourcesList.Add(BankTransferDatasource)
            customDatasourcesList.Add(AnnualVacationDatasource)

            Return customDatasourcesList
        End Get
    End Property

    ''' <summary>
    ''' Builds nineteen relations as a new list on each read. Parent and child names are plain
    ''' strings, so nothing at compile time ties them to the source objects above.
    ''' </summary>
    Protected Overrides ReadOnly Property GetCustomRelationList As List(Of CustomReport.DataSource.Base.Relation)
        Get
            Dim relationsList = New List(Of CustomReport.DataSource.Base.Relation)
            ' Payslip's only parent is "Employee". Both sides take their columns from
            ' GetMonthlyPayrollKeyColumns, so the join compares the same key columns on each side.
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Payslip", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            ' From here on, each detail source gets two relations, one to "Payslip" and one to
            ' "Employee", both keyed on the monthly payroll columns. A new detail source following
            ' this pattern needs both lines.
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Allowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Allowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Vacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Vacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "VacationBalance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "VacationBalance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "PaidVacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "PaidVacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "InkindAllowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "InkindAllowance", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Deduction", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Deduction", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Overtime", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "Overtime", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "BankTransfer", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "BankTransfer", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Payslip", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "AnnualVacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            relationsList.Add(New CustomReport.DataSource.Base.Relation With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "AnnualVacation", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})
            Return relationsList
        End Get
    End Property

    ''' <summary>
    ''' Overrides the base count with a fixed value that ignores filters, data and the sources
    ''' above.
    ''' </summary>
    Public Overrides ReadOnly Property NumberOfRecordInDesignView As Integer
        Get
            Return 2
        End Get
    End Property

#End Region

End Class
End Namespace
