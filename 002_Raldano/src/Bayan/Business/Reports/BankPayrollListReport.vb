' Supplies a customizable payroll report whose single data set is named after the BankPayrollList
' view class, with its filters, options and layout registered on the shared FilterCriteiraObj. The
' Register methods fill that filter object, and ValidFilters checks cluster, property, session and
' pay month. getDatasource checks those filters before returning data, and GetProcessMethod hands
' the named layout panels to a grouping processing method. GetCustomDatasource builds the data
' source used for customized designs, after first creating the pay-month list.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.VariablesHelper
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    Partial Public Class BankPayrollListReport
        Inherits MonthlyPayrollBase

        Public Overrides ReadOnly Property ReportID As Constants.ReportType
            Get
                Return Constants.ReportType.BankPayrollList
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides ReadOnly Property DataSetNames As System.Collections.Generic.List(Of String)
            Get
                ' The one data set name is taken from the runtime type name of a new view
                ' instance, so it follows that class's name rather than a hard-coded string.
                Dim r As New List(Of String)
                Dim str As New Raldano.Bayan.Business.Reports.Views.BuiltIn.Payroll.BankPayrollList
                r.Add(str.GetType.Name)
                Return r
            End Get
        End Property

        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Invalid filters stop the report with a ReportException before any data is requested.
            If (Not ValidFilters) Then
                Throw New ReportException
            End If
            ' Exactly one enumerable is returned, which lines up with the single name in
            ' DataSetNames.
            Dim r As New List(Of IEnumerable)
            r.Add(GetBankPayrollListDS)
            Return r
        End Function

        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.Payroll
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' Both codes must be non-empty. For example, Clustercode set but PropertyCode
                ' Nothing gives False here, before the session and pay-month checks run.
                If String.IsNullOrEmpty(Clustercode) OrElse String.IsNullOrEmpty(PropertyCode) Then Return False
                If String.IsNullOrEmpty(SessionID) Then Return False
                ' CheckPayMonth decides the pay-month rule; any other filter value is not checked
                ' here.
                If Not CheckPayMonth(PayMonth) Then Return False
                Return True
            End Get
        End Property

        Public Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.BankPayrollList)
        End Function

        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Each control type is first given an empty list through the indexer, because calling
            ' Add on a key that was never assigned would throw KeyNotFoundException.
            Dim Controls As New Dictionary(Of ReportControlType, List(Of String))
            Controls(ReportControlType.DetailedHeader) = New List(Of String)
            Controls(ReportControlType.SummarizedHeader) = New List(Of String)
            Controls(ReportControlType.DetailedData) = New List(Of String)
            ' Each of the three control types gets exactly one panel name, which must match a
            ' panel in the loaded report layout.
            Controls(ReportControlType.DetailedData).Add("DetailDataBandPanel")
            Controls(ReportControlType.DetailedHeader).Add("MainHeaderDataBandPanel")
            Controls(ReportControlType.SummarizedHeader).Add("SummarizedDataBandHeader")
            Return New CurrencyAndBankAndBankBranchGroupingReportProcessingMethod(Controls)
        End Function

        Public Overrides Sub RegisterDateOptions()
            With FilterCriteiraObj.DateSelectionList
                ' Only the pay month selection is offered, and it accepts months outside the
                ' period.
                .Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            End With
        End Sub

        Public Overrides Sub RegisterGroupingOptions()
            ' The two flags are combined with Or, so a single call registers both bank and
            ' bank-branch grouping.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.Bank Or GroupByOptions.BankBranch)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Employee types and bank branches are registered together through one combined flag
            ' value.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.BankBranches)
        End Sub

        Public Overrides Sub RegisterOptions()
            ' The default options go in first, and the three report-specific options are appended
            ' after them.
            Helper.RegisterDefualtOptions(FilterCriteiraObj)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.CheckIsAttached)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowCashList)
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Each of the three groups is built from an enum type argument: the report view, a
            ' radio list of bank transfer types, and a check list of signature options.
            Helper.AddOtherOptionsToFilterCriteiraObj(Of ReportType)(FilterCriteiraObj, OtherOptionsEnum.ReportView)
            Helper.AddOtherOptionsToFilterCriteiraObj(Of BankTransferTypeEnum)(FilterCriteiraObj, OtherOptionsEnum.OtherRadioButtonList)
            Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Employee number is registered before employee name, so they are added to the filter
            ' object in that order.
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
        End Sub

        Public Overrides Sub RegisterVariables()
            ' The value comes from whether the CheckIsAttached option, added in RegisterOptions,
            ' is selected in the current filter criteria.
            ReportVariables.Add("CheckIsAttached", Helper.IsOptionSelected(FilterCriteiraObj, OptionsEnum.CheckIsAttached))
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.BankPayrollList, MainTitleDetailPartEnum.PayMonth)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2 As String
            Get
                Return GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

        Public Overrides ReadOnly Property LoadSignatures As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides ReadOnly Property GetCustomDatasource As List(Of CustomReport.DataSource.Base.Base)
            Get
                Dim result As New List(Of CustomReport.DataSource.Base.Base)
                ' The pay-month list is created by pay month on every read of this property,
                ' before the data source object is constructed.
                CreatePayMonthList(PeriodEnum.ByPayMonth)
                ' The data source receives the data context, the common variables, the lexicon,
                ' the whole filter object and the design view. FilterView is set through the
                ' initializer to the employee-types filter view.
                Dim o As New Raldano.Bayan.Business.Reports.CustomReport.DataSource.BankPayrollList(DataContext, FilterCriteiraObj.CommonVeriables, Me.Lexicon, FilterCriteiraObj, DesignView) With {.FilterView = GetFilterEmployeeTypesView}
                result.Add(o)
                Return result
            End Get
        End Property
    End Class
End Namespace
