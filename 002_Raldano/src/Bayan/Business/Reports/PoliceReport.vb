' Defines an HR-filtered report whose one data set comes from a SecurityReport held inside it
' rather than from a query of its own. The constructor builds that inner report with the same
' connection string and source and assigns it this report's filter criteria object. getDatasource
' checks this report's own ClusterCode, PropertyCode and SessionID before asking the inner report
' for its rows. Options and titles follow the same pattern as the other HR reports, and the layout
' is taken from the PoliceReport entry.
Namespace Bayan.Business.Reports
Public Class PoliceReport
    Inherits BayanReportBase

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.HR
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)
        If Not Me.ValidFilters Then Throw New Raldano.Bayan.Entities.Extensions.ReportException

        Dim Datasource = New System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' The rows are the inner report's SecurityView list; this report supplies its own layout
        ' through LoadReport.
        Dim PoliceDS = GetPoliceDS()
        Datasource.Add(PoliceDS)

        Return Datasource
    End Function

    Private SecurityReport As SecurityReport
    Private Function GetPoliceDS() As List(Of ReportViews.SecurityView)
        ' GetSecurityDS is called directly, so the inner report's own getDatasource check of its
        ' filters is skipped; the check in getDatasource here looks at this report's values, not
        ' the inner report's.
        Dim L = Me.SecurityReport.GetSecurityDS

        Return L

    End Function
    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
        Me.SecurityReport = New Reports.SecurityReport(ConnectionString, Source)
        ' The assignment runs after MyBase.New and takes whatever FilterCriteiraObj holds at that
        ' point; if this report later replaces the property rather than changing it in place, the
        ' inner report keeps the earlier object.
        Me.SecurityReport.FilterCriteiraObj = Me.FilterCriteiraObj
    End Sub

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod
        Return Nothing
    End Function

    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.PoliceReport)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()


        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)

    End Sub

    Public Overrides Sub RegisterOptions()



        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterOtherOptions()

        Me.AddEmployeeStatusOption()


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

    Public Overrides ReadOnly Property ValidFilters As Boolean
        Get
            If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) Then Return False Else Return True
        End Get
    End Property

End Class
End Namespace
