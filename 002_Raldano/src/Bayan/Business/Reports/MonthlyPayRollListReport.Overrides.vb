' Configures the monthly payroll list report by overriding base-class hooks. The registration
' methods load filter, other, print, sort/group and sorting choices into the shared
' FilterCriteiraObj, and the title and flag properties describe the report. GetCustomDatasource
' builds payroll, bank transfer, employee detail, admin unit and pay month sources from the same
' DataContext, CommonVeriables, Lexicon and filter object. GetCustomRelationList then links the
' employee rows to their bank transfer rows.
Imports System.Collections.Generic
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports
    Partial Public Class MonthlyPayRollListReport
        Inherits MonthlyPayrollBase

#Region "Register Options"
        Public Overrides Sub RegisterOptions()

            ' Registers four filter options: YTD, Hijri dates, and hiding zero records and zero
            ' columns.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.YTD)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HideZeroRecords)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HideZeroColumns)

        End Sub

        Public Overrides Sub RegisterOtherOptions()

            ' The report view choices come from the ReportType enum's values.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(Me.FilterCriteiraObj, OtherOptionsEnum.ReportView)

            AddEmployeeStatusOption()

            ' The decimals spinner defaults to the master currency's decimal count and only
            ' accepts whole numbers. For example, a currency with 2 decimals starts the option at
            ' 2.
            Me.FilterCriteiraObj.OtherOptionsSelectionList.Add(New FilterSelection(Of OtherOptionsEnum)(OtherOptionsEnum.NumberOfDecimals, MasterCurrency.CurrencyDecimals, New ReportAttributes With {.Enable = True, .SpinNumberType = SpinNumberType.[Integer]}, Lexicon.GetLexiconText("NumberOfDecimals")))


            ' Adds a check-box list built from SignatureOptions, which works with LoadSignatures
            ' returning True.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(Me.FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)


        End Sub

        Public Overrides Sub RegisterPrintOptions()


            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)


        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

            Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)

        End Sub

        Public Overrides Sub RegisterSortingOptions()

            ' Sorting by employee number or by name is offered; this matches the employee-number
            ' sort variables registered in RegisterVariables.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub
#End Region

#Region "Report Titles"

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title adds the pay month as its detail part.
                Return GetReportMainTitle(ReportEnum.RptMonthlyPayRollList, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property

#End Region

#Region "Report Properties"
        Public Overrides ReadOnly Property LoadSignatures() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property DataSetNames() As System.Collections.Generic.List(Of String)
            Get
                Dim Temp As New List(Of String)

                ' The dataset name is the runtime type name of the Payroll view class, so renaming
                ' that class changes the name registered here.
                Dim Deduction As New Views.BuiltIn.Payroll.MonthlyPayrollList.Payroll
                Temp.Add(Deduction.GetType().Name)

                Return Temp


            End Get
        End Property


#End Region

#Region "Register Variables"

        Public Overrides Sub RegisterVariables()

            AddDisplayAlternateNamesVariable()
            AddEmployeeNamesModeVariable()
            AddUseMultiCurrencyVariable()
            AddSummarizedVariable()
            AddMasterCurrencyFormatVeriables()

            ' Both the plain sort variable and the sort-group variable for employee number are
            ' registered, which covers both ways of ordering by number.
            AddSortByEmployeeNumberVariable()
            AddSortGroupByEmployeeNumberVariable()

            AddGroupByVariable()


        End Sub


#End Region

#Region "Custom DataSource Properties"

        Protected Overrides ReadOnly Property GetCustomDatasource() As List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim Temp As New List(Of CustomReport.DataSource.Base.Base)

                'To Create Month List Datasource
                CreatePayMonthList(PeriodEnum.ByPayMonth)

                ' Only the payroll list source receives ReportTag and ReportIndex. The bank
                ' transfer, basic details and pay month sources receive the YTD setting instead.
                Dim PayrollListSource As New CustomReport.DataSource.MonthlyPayrollList(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon, Me.FilterCriteiraObj, Me.DesignView, Me.ReportTag, Me.ReportIndex) With {.FilterView = FilterView}
                Dim BankTransferSource As New CustomReport.DataSource.PayrollBankTransfer(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon, Me.FilterCriteiraObj, Me.DesignView, YTD) With {.FilterView = FilterView}

                Dim BasicDetailsSource As New CustomReport.DataSource.MonthlyEmployeeBasicDetails(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon, Me.FilterCriteiraObj, Me.DesignView, YTD) With {.FilterView = FilterView}

                ' The admin unit source is built from the context, common variables and lexicon
                ' alone, so the filter criteria and design view do not affect it.
                Dim AdminUnitSource As New CustomReport.DataSource.AdminUnitLevelName(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon)

                Dim RecordTypeSource As New CustomReport.DataSource.PayrollRecordType(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon)

                Dim PayMonthSource As New CustomReport.DataSource.PayrollMonth(DataContext, Me.FilterCriteiraObj.CommonVeriables, Lexicon, Me.FilterCriteiraObj, Me.DesignView, YTD)

                ' Sources are added in this order: payroll list, bank transfer, admin unit, basic
                ' details, pay month.
                Temp.Add(PayrollListSource)
                Temp.Add(BankTransferSource)
                Temp.Add(AdminUnitSource)
                Temp.Add(BasicDetailsSource)
                Temp.Add(PayMonthSource)


                Return Temp


            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomRelationList() As List(Of CustomReport.DataSource.Base.Relation)
            Get
                Dim Temp As New List(Of CustomReport.DataSource.Base.Relation)

                ' Uses the monthly payroll key columns on both sides, so each Employee row matches
                ' the PayrollBankTransfer rows that share its payroll key. The two names must
                ' match table names exposed by the data sources above.
                Temp.Add(New CustomReport.DataSource.Base.Relation() With {.ParentName = "Employee", .ParentColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns(), .ChildName = "PayrollBankTransfer", .ChildColumns = CustomReport.DataSource.Base.Relation.GetMonthlyPayrollKeyColumns()})

                Return Temp

            End Get
        End Property
#End Region

#Region " OverRide Records Count In DesignView "

        Public Overrides ReadOnly Property NumberOfRecordInDesignView() As Integer
            Get
                ' Design view shows 20 records of this report.
                Return 20
            End Get
        End Property
#End Region

    End Class
End Namespace
