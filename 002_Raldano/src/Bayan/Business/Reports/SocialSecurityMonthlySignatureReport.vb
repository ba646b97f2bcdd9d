' Builds the social security monthly signature report. getDatasource checks ValidFilters and then
' returns the signature view list as the only data set, while LoadReport supplies the layout
' bytes. Unlike the employer contribution report, it registers only the PayMonth date criterion
' and the HijriDates option, and it loads no master page. It returns Nothing for the processing
' method, the main title and the first subtitle.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Reports
Namespace Bayan.Business.Reports

Partial Public Class SocialSecurityMonthlySignatureReport : Inherits BayanReportBase
#Region "Data Source"
    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        ' Throwing before the fetch means no data is read unless the cluster, property, session
        ' and pay month all pass ValidFilters.
        If Not ValidFilters Then Throw New ReportException
        Dim C As New List(Of IEnumerable)
        Dim MRD As List(Of ReportViews.SSMonthlySignatureView) = GetMonthlySignaturesDS()
        C.Add(MRD)
        Return C
    End Function
#End Region

#Region "Loading Report and styles"
    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides Function LoadReport() As Byte()
        Return Global.Raldano.Bayan.Reports.Functions.GetReprot(ReportEnum.N_3_15_SSMonthlySignature)
    End Function
    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property
#End Region
#Region "Main Criteria"
    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            ' This uses the same gate as the contribution report: R stays at 1 unless all four
            ' checks pass. For example, a valid pay month with an empty SessionID still returns
            ' False.
            Dim R As Integer = 1
            If Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) Then
                If Not String.IsNullOrEmpty(SessionID) Then
                    If CheckPayMonth(PayMonth) Then R = 0
                End If
            End If
            Return If(R = 0, True, False)
        End Get
    End Property
#End Region
#Region "New Is here"
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub
#End Region
    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function
    Public Overrides Sub RegisterDateOptions()
        FilterCriteiraObj.DateSelectionList.Add( _
                                               New FilterSelection(Of DateSelectionEnum)(
                                                           DateSelectionEnum.PayMonth, Nothing,
                                                           New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
    End Sub
    Public Overrides Sub RegisterGroupingOptions()

    End Sub
    Public Overrides Sub RegisterMultiSelectionOptions()

    End Sub
    Public Overrides Sub RegisterOptions()
        ' Unlike the contribution report, the default options are not registered first; only the
        ' HijriDates option is added.
        Helper.AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub
    Public Overrides Sub RegisterOtherOptions()

    End Sub
    Public Overrides Sub RegisterPrintOptions()

    End Sub
    Public Overrides Sub RegisterSortGroupOptions()

    End Sub
    Public Overrides Sub RegisterSortingOptions()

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
End Class
End Namespace
