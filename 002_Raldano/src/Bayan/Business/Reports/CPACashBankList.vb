' Builds a payroll-mode report from bank payroll data by overriding the BayanReportBase hooks. The
' Register methods fill FilterCriteiraObj with the pay month, bank branch and employee type
' selections, the cash-list option, colour printing and sorting by employee number or name.
' RegisterVariables then reads the chosen sort and master page values into ReportVariables.
' getDatasource runs only once cluster, property, session and pay month pass ValidFilters, and
' returns one dataset from GetBankPayrollListDS. LoadReport supplies the layout bytes.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Business.Reports.ReportViews

Namespace Bayan.Business.Reports
Partial Public Class CPACashBankList

    Inherits BayanReportBase
#Region "Constructor"
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

#End Region

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Validation runs before any data is fetched, so an incomplete filter raises
        ' ReportException instead of querying with empty codes.
        If Not ValidFilters Then Throw New Extensions.ReportException()

        Dim Result As New Generic.List(Of IEnumerable)

        ' The result holds exactly one entry, the bank payroll set at index 0.
        Result.Add(GetBankPayrollListDS())

        Return Result
    End Function


    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' AndAlso short-circuits, so CheckPayMonth is called only after all three codes are
            ' non-empty.
            Return (Not String.IsNullOrEmpty(ClusterCode)) AndAlso (Not String.IsNullOrEmpty(PropertyCode)) _
                  AndAlso (Not String.IsNullOrEmpty(SessionID)) AndAlso CheckPayMonth(PayMonth)

        End Get
    End Property

    Public Overrides ReadOnly Property LoadMasterPage() As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.CPACashBankList)
    End Function

    Public Overrides ReadOnly Property LoadStyles() As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        ' Returning Nothing supplies no processing method object for this report.
        Return Nothing
    End Function
    Public Overrides Sub RegisterDateOptions()
        ' Only the pay month choice is offered, and AcceptDateOutsidePeriod lets a month
        ' outside the period through.
        FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of FilterCriteiraModule.DateSelectionEnum)(FilterCriteiraModule.DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()
    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()
        ' Bitwise Or merges the two flags into one value, so bank branch and employee type
        ' selections are registered in a single call.
        Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.BankBranches Or MultiSelectionArrays.EmployeeTypes)
    End Sub
    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowCashList)
    End Sub
    Public Overrides Sub RegisterOtherOptions()
    End Sub
    Public Overrides Sub RegisterPrintOptions()
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
    End Sub
    Public Overrides Sub RegisterSortGroupOptions()
    End Sub
    Public Overrides Sub RegisterSortingOptions()
        ' Employee number is added before employee name among the sorting choices.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
    End Sub

    Public Overrides Sub RegisterVariables()
        ' The sort option chosen in FilterCriteiraObj is passed as its integer value under SortBy.
        ReportVariables.Add("SortBy", CType(Helper.GetSortByOption(FilterCriteiraObj), Integer))
        ReportVariables.Add("TheMonth", PayMonth)

        ' Master page values are fetched even though LoadMasterPage returns False, and only the
        ' logo, user name and company name are forwarded.
        Dim MasterPageVariables As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, FilterCriteiraObj.CommonVeriables.ClusterCode, FilterCriteiraObj.CommonVeriables.PropertyCode, FilterCriteiraObj.CommonVeriables.UserID, FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
        ReportVariables.Add("ReportLogo", MasterPageVariables.ReportLogoVariable)
        ReportVariables.Add("UserNameVar", MasterPageVariables.UserNameVariable)
        ReportVariables.Add("CompanyNameVar", MasterPageVariables.CompanyNameVariable)

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            Return Nothing
        End Get
    End Property
    Public Overrides ReadOnly Property ReportSubTitle2 As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property LoadSignatures As Boolean
        Get
            Return False
        End Get
    End Property

End Class

End Namespace
