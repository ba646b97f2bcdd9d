' Defines a payroll manning report on top of BayanReportBase, covering the pay-month selection,
' grouping, employee-type and print options it registers and the layout it loads. getDatasource
' first checks ValidFilters, which needs cluster, property, session and a pay month accepted by
' CheckPayMonth, and only then returns the single data set from GetManningDS. GetProcessMethod
' turns that set into a three-level cross tab that sums Amount for this-month records.
' PropertyList and ReportMode are each computed from FilterCriteiraObj the first time they are
' read and then cached.
Imports System.Data.Entity
Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
Partial Public Class ManningReport
    Inherits BayanReportBase

    Public Sub New(ConnectionString As String, Source As SourceEnum)
        MyBase.New(ConnectionString, Source)
    End Sub

    Public Overrides ReadOnly Property FilterMode As FilterModeEnum
        Get
            Return FilterModeEnum.Payroll
        End Get
    End Property

    Public Overrides ReadOnly Property YTDBehavior As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

        ' Any failed filter check raises ReportException rather than returning an empty list, so
        ' callers always get exactly one data source back.
        If Not ValidFilters Then Throw New ReportException
        Dim result As New List(Of IEnumerable)
        result.Add(GetManningDS)
        Return result

    End Function

    Public Enum DetailRecords
        ActualManning = 1
        BudgetedManning = 2
    End Enum

    Public Enum RecordTypes
        ThisMonth = 1
        YTD = 2
    End Enum

    Private _PropertyList As List(Of String)
    Public ReadOnly Property PropertyList As List(Of String)
        Get
            ' Built on the first read and cached, so later changes to FilterCriteiraObj are not
            ' reflected in this list.
            If Me._PropertyList Is Nothing Then
                Me._PropertyList = GetPropertiesList(Me.FilterCriteiraObj, Me.Lexicon.GetLexiconText("TheProperty"))
            End If
            Return Me._PropertyList
        End Get
    End Property

    Private _ReportMode As ReportModeEnum
    Public ReadOnly Property ReportMode As ReportModeEnum
        Get
            ' Zero marks the value as not yet computed; if GetReportMode itself returns 0, the
            ' lookup runs again on every read.
            If Me._ReportMode = 0 Then
                Me._ReportMode = GetReportMode(Me.FilterCriteiraObj)
            End If
            Return Me._ReportMode
        End Get
    End Property

    Public Overrides Function GetProcessMethod() As BaseProcessingMethod

        Dim SumProperties As New List(Of String())
        ' Each entry is a string array holding the property name "Amount", the record type
        ' ThisMonth as "1", the literal "3" and a number format expression.
        SumProperties.Add(New String() {NameOf(ReportViews.ManningView.Amount), CInt(RecordTypes.ThisMonth).ToString, (3).ToString, Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)})
        Dim ProcessMethod As BaseProcessingMethod = New PropertyAndThreeLevelCrossTab(SumProperties, False)
        Return ProcessMethod

    End Function


    Public Overrides ReadOnly Property LoadMasterPage As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Function LoadReport() As Byte()
        Return Raldano.Bayan.Reports.GetReprot(Raldano.Bayan.Reports.ReportEnum.FRM_PR_Manning_Summary)
    End Function

    Public Overrides ReadOnly Property LoadStyles As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides Sub RegisterDateOptions()
        ' Ref holds the posted pay months for the current cluster and property.
        Dim Ref As List(Of String) = Helper.GetPostedPayRollMonthDS(Me.DataContext, Me.ClusterCode, Me.PropertyCode)
        ' The last posted month becomes the default PayMonth selection; on an empty Ref, Last
        ' throws InvalidOperationException.
        Me.FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonth, Ref.Last, Ref, Nothing, Nothing, GetType(String)))
    End Sub

    Public Overrides Sub RegisterGroupingOptions()
        ' The flags are combined with Or, so grouping is offered by first-level admin unit,
        ' second-level admin unit and property group.
        Me.RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.PropertyGroup)
    End Sub

    Public Overrides Sub RegisterMultiSelectionOptions()
        Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
    End Sub

    Public Overrides Sub RegisterOptions()
        Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
    End Sub

    Public Overrides Sub RegisterPrintOptions()
        Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
    End Sub

    Public Overrides Sub RegisterSortGroupOptions()
        Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
    End Sub

    ''' <summary>
    ''' No sorting options are registered for this report.
    ''' </summary>
    Public Overrides Sub RegisterSortingOptions()

    End Sub

    Public Overrides ReadOnly Property ReportMainTitle As String
        Get
            Return GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.FRM_PR_Manning_Summary, MainTitleDetailPartEnum.PayMonth)
        End Get
    End Property

    Public Overrides ReadOnly Property ReportSubTitle1 As String
        Get
            ' Returning Nothing leaves the report without a first subtitle.
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property ValidFilters() As Boolean
        Get

            ' Checks run in order and stop at the first failure, so CheckPayMonth is reached only
            ' when cluster, property and session are all set.
            If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) Then
                Return False
            ElseIf String.IsNullOrEmpty(Me.SessionID) Then
                Return False
            ElseIf Not CheckPayMonth(Me.PayMonth) Then
                Return False
            Else
                Return True
            End If

        End Get
    End Property


End Class
End Namespace
