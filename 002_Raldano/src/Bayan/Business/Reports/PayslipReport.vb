' Builds the payslip report: it checks the filters for the calling source, picks the report layout
' (the built-in payslip or a custom report named in payroll setup), and supplies the data sources
' the layout reads. Lazily filled properties cache payroll months, monthly payrolls, bank
' transfers and the filter view on first access. FilterView decides which cluster, property, pay
' month and employee rows may appear: GetFilterView for Portal, or only the logged-in employee's
' own payrolls for ESS. MonthlyPayRollList and the bank transfer list are both narrowed through
' FilterView, so that view governs what reaches the report. getDatasource needs ValidFilters to
' pass and returns eight sources in a fixed order.
Imports Raldano.Bayan.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.Payslip
Imports Raldano.Bayan.Business.Reports.Views.Custom
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.EntityFramework
Imports System.Data.Entity
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.Reports.Views
Imports Raldano.Bayan.Resources
Imports Raldano.Bayan.Business.Reports.Views.Custom.Payroll

Namespace Bayan.Business.Reports
    Partial Public Class PayslipReport
        Inherits MonthlyPayrollBase
        Private InternalVariable As Object
        Private _BeginDate As DateTime?
        Private _EndDate As DateTime?

        Private _PayrollMonthList As List(Of Raldano.Bayan.Entities.PayrollMonth)
        Public ReadOnly Property PayrollMonthList As List(Of Raldano.Bayan.Entities.PayrollMonth)
            Get
                ' Built once and cached. The predicate keeps every month, so this is a separate
                ' list holding the same items as PayRollMonths.
                If _PayrollMonthList Is Nothing Then
                    _PayrollMonthList = PayRollMonths.Where(Function(PayrollMonth)
                                                                Return True
                                                            End Function).ToList()
                End If
                Return _PayrollMonthList
            End Get
        End Property

        Private _MonthlyPayRollList As List(Of MonthlyPayroll)
        Public ReadOnly Property MonthlyPayRollList As List(Of MonthlyPayroll)
            Get
                If _MonthlyPayRollList Is Nothing Then
                    ' The payrolls are pulled into memory with AsEnumerable, and the join runs in
                    ' memory against FilterView. Only payrolls with a matching filter row survive.
                    ' Join yields one result per matching pair, so a filter key listed twice would
                    ' repeat that payroll.
                    _MonthlyPayRollList = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths).AsEnumerable().Join(FilterView, Function(MonthlyPayroll)
                                                                                                                                                             ' Both key selectors build KeyFour from the same
                                                                                                                                                             ' four fields in the same order (cluster, property,
                                                                                                                                                             ' pay month, employee number). Changing one side
                                                                                                                                                             ' without the other would stop rows from matching.
                                                                                                                                                             Return New KeyFour(MonthlyPayroll.ClusterCode, MonthlyPayroll.PropertyCode, MonthlyPayroll.PayMonth, MonthlyPayroll.EmployeeNumber)
                                                                                                                                                         End Function, Function(Filter)


                                                                                                                                                                           Return New KeyFour(Filter.ClusterCode, Filter.PropertyCode, Filter.PayMonth, Filter.EmployeeNumber)

                                                                                                                                                                       End Function, Function(MonthlyPayroll, Filter)
                                                                                                                                                                                         ' Keeps only the payroll. The fields of the matching
                                                                                                                                                                                         ' filter row are dropped.
                                                                                                                                                                                         Return MonthlyPayroll
                                                                                                                                                                                     End Function).ToList()

                End If
                Return _MonthlyPayRollList
            End Get
        End Property

        Private _PayRollMonthDataSource As List(Of Raldano.Bayan.Entities.PayrollMonth)
        Public ReadOnly Property PayRollMonths As List(Of Raldano.Bayan.Entities.PayrollMonth)
            Get
                If _PayRollMonthDataSource Is Nothing Then
                    ' Fetched for the current cluster and property on first read, then reused for
                    ' the life of this report object.
                    _PayRollMonthDataSource = PR.GetPayrollMonths(ClusterCode, PropertyCode, True).ToList()
                End If
                Return _PayRollMonthDataSource
            End Get
        End Property

        Private _MonthlyPayrollBankTransfareDataSource As List(Of Raldano.Bayan.Entities.MonthlyPayrollBankTransfer)
        Public ReadOnly Property MonthlyPayRollBankTransfareList As List(Of Raldano.Bayan.Entities.MonthlyPayrollBankTransfer)
            Get
                If _MonthlyPayrollBankTransfareDataSource Is Nothing Then
                    ' Bank transfers are narrowed by the same FilterView, so they follow the
                    ' Portal or ESS rules chosen there.
                    _MonthlyPayrollBankTransfareDataSource = Helper.GetMonthlyPayRollBankTransfareDS(DataContext, ClusterCode, PropertyCode, FilterView).ToList()
                End If
                Return _MonthlyPayrollBankTransfareDataSource
            End Get
        End Property



        Private _FilterView As IQueryable(Of FilterView)
        Public ReadOnly Property FilterView As IQueryable(Of FilterView)
            Get
                If _FilterView Is Nothing Then
                    ' A Source other than Portal or ESS leaves the field Nothing. The property
                    ' then returns Nothing and is tried again on every read. ValidFilters rejects
                    ' such sources first.
                    Select Case Source
                        Case SourceEnum.Portal
                            _FilterView = GetFilterView(True)
                        Case SourceEnum.ESS
                            ' ESS sees only rows whose employee number equals the logged-in
                            ' employee. Each row is marked CanViewSalaries = True. The result is
                            ' an in-memory list wrapped with AsQueryable.
                            _FilterView = FunctionsModule.GetMonthlyPayrolls(DataContext, ClusterCode, PropertyCode, ConsideredPayrollMonths).AsEnumerable().Where(Function(MonthlyPayroll)
                                                                                                                                                        Return MonthlyPayroll.EmployeeNumber = FilterCriteiraObj.CommonVeriables.LoginEmployeeNumber
                                                                                                                                                    End Function).Select(Function(MonthlyPayroll)
                                                                                                                                                                             Return New FilterView() With {.ClusterCode = MonthlyPayroll.ClusterCode, .PropertyCode = MonthlyPayroll.PropertyCode, .CanViewSalaries = True, .PayMonth = MonthlyPayroll.PayMonth,
                                                                                                                                                                                                  .EmployeeNumber = MonthlyPayroll.EmployeeNumber, .EmployeeTypeCode = MonthlyPayroll.EmployeeTypeCode, .UnitID = MonthlyPayroll.UnitID, .OccupationCode = MonthlyPayroll.OccupationCode}
                                                                                                                                                                         End Function).AsQueryable()
                    End Select
                End If
                Return _FilterView
            End Get
        End Property

        Private _EmployeeVacationsDataSource As List(Of EmployeeVacationView)
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            ' Fails before any data is fetched. The per-source checks in ValidFilters are the only
            ' gate here.
            If Not Me.ValidFilters Then Throw New Entities.Extensions.ReportException
            ' The consumer receives a plain list, so position is the only thing telling the
            ' sources apart. Reordering these Adds changes which data sits at each index.
            Dim mydataSourceList As New List(Of System.Collections.IEnumerable)
            mydataSourceList.Add(Me.GetPaySlipDataSource())
            mydataSourceList.Add(Me.GetEmployeeDataSource())
            mydataSourceList.Add(Me.GetVacationsDataSource())
            mydataSourceList.Add(Me.GetPaidVacationsDataSource())
            mydataSourceList.Add(Me.GetAllownacesDataSource())
            mydataSourceList.Add(Me.GetDeductionsDataSource())
            mydataSourceList.Add(Me.GetVacationBalancesDataSource())
            mydataSourceList.Add(Me.GetInKindAllowancesDataSource())
            Return mydataSourceList
        End Function

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()

            ' An index of 900 or more means a custom layout. The layout used is still the default
            ' payslip ID from payroll setup, not ReportIndex itself. Example: ReportIndex 905 and
            ' a setup default that finds a view with index 912 → ReportIndex becomes 912 and that
            ' view's MRT bytes are returned.
            If ReportIndex >= 900 Then
                Dim i As Integer? = ST.GetPayrollSetup(ClusterCode, PropertyCode).DefaultPayslipReportID
                ' No configured default: falls back to the built-in payslip layout.
                If Not i.HasValue Then
                    Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.Payslip)
                End If
                Dim v As Entities.Extensions.Views.Setup.Report.Custom.Report = ST.GetCustomReportView(ClusterCode, i.Value)
                ' The configured ID has no custom view for this cluster: falls back to the
                ' built-in layout.
                If v Is Nothing Then
                    Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.Payslip)
                End If
                ReportIndex = v.ReportIndex
                Return v.ReportMRT

            Else
                ' Below 900 the built-in payslip layout is always used, without reading setup.
                Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.Payslip)

            End If

        End Function

        Private _MonthlyAllowancesDataSource As List(Of MonthlyPayrollAllowance)
        Private _MonthlyPayRollVacationDataSource As List(Of ReportViews.MonthlyPayRollVacationView)

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get

                ' Portal and ESS both need cluster, property, session and valid from and to pay
                ' months. ESS also needs a login employee number, because FilterView filters on
                ' it.
                Select Case Source
                    Case SourceEnum.Portal
                        If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(FromPayMonth) OrElse Not CheckPayMonth(Me.ToPayMonth) Then
                            Return False
                        End If
                    Case SourceEnum.ESS
                        If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) OrElse Not CheckPayMonth(FromPayMonth) OrElse Not CheckPayMonth(Me.ToPayMonth) Then
                            Return False
                        Else
                            If String.IsNullOrEmpty(FilterCriteiraObj.CommonVeriables.LoginEmployeeNumber) Then
                                Return False
                            End If
                        End If
                    Case Else
                        ' Any other source is invalid, so getDatasource throws.
                        Return False
                End Select

                Return True
            End Get
        End Property

#Region "Constructors"
        ''' <summary>
        ''' Only passes the connection string and source to MonthlyPayrollBase.
        ''' </summary>
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub
#End Region


        Public Overrides ReadOnly Property ReportID As Constants.ReportType
            Get
                Return Constants.ReportType.Payslip
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property IsCustomReport As Boolean
            Get
                ' Unlike LoadReport, this also checks setup when the index is below 900. Reading
                ' it can overwrite ReportIndex. Example: ReportIndex 5, and setup finds a custom
                ' view with index 910 → returns True and sets ReportIndex to 910. A later
                ' LoadReport then takes the custom branch.
                If ReportIndex >= 900 Then
                    Return True
                End If
                Dim i = ST.GetPayrollSetup(ClusterCode, PropertyCode).DefaultPayslipReportID
                If Not i.HasValue Then
                    Return False
                End If
                Dim v As Entities.Extensions.Views.Setup.Report.Custom.Report = ST.GetCustomReportView(ClusterCode, i.Value)
                ' The setup ID exists but no view is found: ReportIndex is left unchanged.
                If v Is Nothing Then Return False
                ReportIndex = v.ReportIndex
                Return True
            End Get
        End Property
        Public Overrides ReadOnly Property DataSetNames As System.Collections.Generic.List(Of String)
            Get
                Dim R As New System.Collections.Generic.List(Of String)
                ' An instance is created only to read its type name. The result is the same name
                ' that MainViews returns.
                Dim p As New Payslip
                R.Add(p.GetType.Name)
                Return R
            End Get
        End Property
        Public Overrides ReadOnly Property ShowPayMonthsInBetween As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Lists a single main view, the Payslip type, matching the one entry in DataSetNames.
        ''' </summary>
        Public Overrides ReadOnly Property MainViews As List(Of String)
            Get
                Dim Result As New Collections.Generic.List(Of String)
                Result.Add(GetType(Payslip).Name)
                Return Result
            End Get
        End Property
    End Class
End Namespace
