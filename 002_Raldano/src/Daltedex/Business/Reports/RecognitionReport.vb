' Defines the recognition report against the shared report base: HR filter mode, customization
' allowed, the master page and styles loaded, and its template fetched by ReportEnum.Recognition.
' getDatasource requires ValidFilters, meaning non-empty ClusterCode, PropertyCode and SessionID.
' It returns three lists in a fixed order: recognitions, employee basic details (built in the
' partial class), then property data. Option registration fills in only the multi-selection
' filters and a single print option; the other Register hooks are left empty.
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Constants
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Reports.Reports

Namespace Daltedex.Business.Reports
    Public Class RecognitionReport
        Inherits DaltedexReportBase

        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

        Public Overrides ReadOnly Property ReportID() As Constants.ReportType
            Get
                Return Constants.ReportType.Recognition
            End Get
        End Property

        Public Overrides ReadOnly Property AllowCustomization() As Boolean
            Get
                Return True
            End Get
        End Property


        ''' <summary>
        ''' GetType.Name gives the simple class name, so the single dataset name is "Recognition".
        ''' </summary>
        Public Overrides ReadOnly Property DataSetNames() As System.Collections.Generic.List(Of String)
            Get
                Dim Result As New Generic.List(Of String)
                Dim _Recognition As New Views.BuiltIn.HR.Recognition
                Result.Add(_Recognition.GetType.Name)
                Return Result
            End Get
        End Property

        ''' <summary>
        ''' The list order is recognitions, employees, then property. The report template receives
        ''' them by position in that order.
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
            ' Data is never queried unless cluster, property and session are all set; otherwise a
            ' ReportException is thrown.
            If Not ValidFilters Then Throw New ReportException()
            Dim Result As New Generic.List(Of System.Collections.IEnumerable)
            Dim _Grudinv As List(Of Views.BuiltIn.HR.Recognition) = GetRecognitonReport()
            Result.Add(_Grudinv)
            Dim _EmployeeBasicDetailsDataSource As List(Of Views.BuiltIn.HR.Employee) = GetEmployeeBasicDetailsDataSource()
            Result.Add(_EmployeeBasicDetailsDataSource)
            Result.Add(GetPropertyDataSource(Me.ST, ClusterCode, PropertyCode))
            Return Result
        End Function

        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            Return Nothing
        End Function


        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.Recognition)
        End Function

        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterDateOptions()

        End Sub

        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The flags are OR-combined, so one call registers both the employee and the
            ' employee-type selectors.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, _
                                                 MultiSelectionArrays.Employees Or _
                                                 MultiSelectionArrays.EmployeeTypes)
        End Sub

        Public Overrides Sub RegisterOptions()

        End Sub

        Public Overrides Sub RegisterOtherOptions()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Dim ListofDictionary As New Generic.List(Of KeyValuePair(Of Integer, String))
            ' Offers one print option, key 1, whose text is the localized PrintInColors resource.
            ListofDictionary.Add(New KeyValuePair(Of Integer, String)(1, Lexicon.GetResourceText(Of Raldano.Daltedex.Business.Reports.PrintOptions)(Raldano.Daltedex.Business.Reports.PrintOptions.PrintInColors)))
            FilterCriteiraObj.PrintOptionsSelection.DataSource = ListofDictionary
            ' The selector displays the pair's Value text and submits its Key, typed as Integer to
            ' match ValueType.
            FilterCriteiraObj.PrintOptionsSelection.TextField = "Value"
            FilterCriteiraObj.PrintOptionsSelection.ValueField = "Key"
            FilterCriteiraObj.PrintOptionsSelection.ValueType = GetType(Integer)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub


        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The title comes from the same ReportEnum.Recognition used to load the template,
                ' with no detail part appended.
                Return GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.Recognition, MainTitleDetailPartEnum.None)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' The subtitle reflects the employee-type selection registered in
                ' RegisterMultiSelectionOptions.
                Return GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' A null or empty value in any one of the three fields makes the filters invalid.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then Return False
                Return True
            End Get
        End Property
    End Class
End Namespace
