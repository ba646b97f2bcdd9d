' Configures the bank payroll list report on top of BayanReportBase. It supplies the layout bytes,
' declares which date, selection, sorting, signature and print options the user may set, and turns
' the chosen filters into report variables and titles. Data comes only through getDatasource,
' which refuses to run unless the cluster, property, session and pay month are valid. It then
' returns the result of GetBankPayrollListDS as the single data source. The Register methods add
' entries to FilterCriteiraObj, and RegisterVariables reads the sort choice and common variables
' back from it.
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Business.Reports.ReportsDatasets
Imports Raldano.Bayan.Business.Reports.ReportsDatasets.BankPayrollListDSTableAdapters
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Resources
Namespace Bayan.Business.Reports
Partial Public Class CPABankPayrollList
  Inherits BayanReportBase

#Region "Mandatory Methods and Properites"

#Region "Rendering"

  ''' <summary>
  ''' Both arguments go to the base constructor unchanged; no report-specific state is set here.
  ''' </summary>
  Public Sub New( _
    ByVal ConnectionString As String, _
   ByVal Source As SourceEnum)
    MyBase.New(ConnectionString, Source)
  End Sub

  Public Overrides ReadOnly Property LoadMasterPage() As Boolean
    Get
      Return True
    End Get
  End Property

  Public Overrides Function LoadReport() As Byte()
    ' The layout is looked up by its enum key. The method name is spelled as the shared Functions
    ' module declares it.
    Return Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.CPABankPayrollReport)
  End Function

  Public Overrides ReadOnly Property LoadStyles() As Boolean
    Get
      Return True
    End Get
  End Property

#End Region
#Region "Grouping"
   ' no Grouping is 
#End Region

#Region "Datasource"

  Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
    ' Checking here means an incomplete filter set raises ReportException before any data is
    ' fetched.
    If Not ValidFilters Then Throw New ReportException()

    ' The list holds exactly one entry, so every dataset the layout binds must come from this one
    ' source.
    Dim dataSourceList As New List(Of IEnumerable) From {GetBankPayrollListDS()}
    Return dataSourceList
  End Function

#End Region
#Region "Filter Options"
#Region "Mandatory"
  Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
    Get
      Return FilterModeEnum.Payroll
    End Get
  End Property

  Public Overrides ReadOnly Property ValidFilters() As Boolean
    Get
      ' The result is false if any of the three codes is null or empty, or if CheckPayMonth
      ' rejects PayMonth. For example, an empty SessionID gives false even when the month is
      ' valid.
      Return Not (String.IsNullOrEmpty(ClusterCode) OrElse _
                                    String.IsNullOrEmpty(PropertyCode) OrElse _
                                    String.IsNullOrEmpty(SessionID) OrElse _
                                    CheckPayMonth(PayMonth) = False)
    End Get
  End Property

  Public Overrides Sub RegisterDateOptions()
    ' The pay month selector is enabled and also accepts months outside the period.
    FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.PayMonth, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
  End Sub

  Public Overrides Sub RegisterGroupingOptions()

  End Sub

  Public Overrides Sub RegisterMultiSelectionOptions()
    ' The two flags are combined with Or, so one call registers both the employee type and bank
    ' branch selections.
    Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.BankBranches)
  End Sub

  Public Overrides Sub RegisterOptions()
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.ShowCashList)
  End Sub

  Public Overrides Sub RegisterOtherOptions()
    Helper.AddOtherOptionsToFilterCriteiraObj(Of SignatureOptions)(FilterCriteiraObj, OtherOptionsEnum.OtherCheckBoxList)
  End Sub

  Public Overrides Sub RegisterPrintOptions()
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, PrintOptions.PrintInColors)
  End Sub

  Public Overrides Sub RegisterSortGroupOptions()

  End Sub

  Public Overrides Sub RegisterSortingOptions()
    ' Employee number and employee name are the only sort choices offered; RegisterVariables later
    ' reads back whichever one was picked.
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
    Helper.AddToFilterCriteiraObj(FilterCriteiraObj, ReportSortingOption.EmployeeName)
  End Sub

#End Region
#End Region
#Region "Report Variables"

  Public Overrides Sub RegisterVariables()
    ' The layout receives the sort choice as its integer enum value, not as its name.
    ReportVariables.Add("SortBy", CInt(Helper.GetSortByOption(FilterCriteiraObj)))
    ReportVariables.Add("TheMonth", PayMonth)
    ' Logo, user name and company name come from the common variables held in FilterCriteiraObj,
    ' including the alternate-names setting, rather than from this class's own ClusterCode and
    ' PropertyCode properties.
    Dim masterpageVariablesview As MasterPageVariablesView = Helper.GetMasterPageVariables(DataContext, _
                                              FilterCriteiraObj.CommonVeriables.ClusterCode, _
                                              FilterCriteiraObj.CommonVeriables.PropertyCode, _
                                              FilterCriteiraObj.CommonVeriables.UserID, _
                                              FilterCriteiraObj.CommonVeriables.DisplayAlternateNames)
    ReportVariables.Add("ReportLogo", masterpageVariablesview.ReportLogoVariable)
    ReportVariables.Add("UserNameVar", masterpageVariablesview.UserNameVariable)
    ReportVariables.Add("CompanyNameVar", masterpageVariablesview.CompanyNameVariable)
  End Sub

#End Region
#Region "Report Titles"
  Public Overrides ReadOnly Property ReportMainTitle() As String
    Get
      ' The title is the fixed text, one space, then the string form of PayMonth.
      Return String.Format("{0} {1}", "Bank Payroll List", PayMonth)
    End Get
  End Property

  Public Overrides ReadOnly Property ReportSubTitle1() As String
    Get
      Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
    End Get
  End Property

  Public Overrides ReadOnly Property ReportSubTitle2() As String
    Get
      ' Returning Nothing leaves the report without a second subtitle.
      Return Nothing
    End Get
  End Property
#End Region
#Region "Signatures "
  Public Overrides ReadOnly Property LoadSignatures() As Boolean
    Get
      Return True
    End Get
  End Property
#End Region

#End Region

  Public Overrides Function GetProcessMethod() As BaseProcessingMethod
    Return Nothing
  End Function

End Class
End Namespace
