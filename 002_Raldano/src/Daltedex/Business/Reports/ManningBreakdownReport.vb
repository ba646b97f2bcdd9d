' Builds the manning breakdown HR report by plugging report-specific settings into
' DaltedexReportBase overrides. The Register* overrides fill FilterCriteiraObj with a pay-month
' choice, an employee-type multi-selection, two options and the default print options.
' getDatasource checks ValidFilters and then wraps GetManningBreakdownDS in a list.
' GetProcessMethod hands that data to a GradeCrossTab built on one "Amount" selection.
' PropertyList, ReportMode and FilterView are each computed on first read and cached for the
' object's lifetime.
Imports Raldano.Daltedex.Business.Reports.ReportViews
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Persistence.DBFunctions

Namespace Daltedex.Business.Reports
    Partial Public Class ManningBreakdownReport
        Inherits DaltedexReportBase
        ''' <summary>
        ''' Passes both arguments straight to the base constructor; no state of its own is set up
        ''' here.
        ''' </summary>
        Sub New(ConnectionString As String, Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#Region "Properties"
        Public Overrides ReadOnly Property FilterMode As FilterModeEnum
            Get
                Return FilterModeEnum.HR
            End Get
        End Property
        ''' <summary>
        ''' Fails with ReportException before any data is fetched when filters are incomplete; the
        ''' result always has exactly one element, the manning breakdown set at index 0.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            If Not ValidFilters Then Throw New ReportException()
            Dim LstData As New List(Of System.Collections.IEnumerable)
            LstData.Add(GetManningBreakdownDS())
            Return LstData
        End Function
#End Region
        ''' <summary>
        ''' Filled once on first read; later changes to FilterCriteiraObj do not refresh the cached
        ''' list.
        ''' </summary>
        Private _PropertyList As List(Of String)
        Public ReadOnly Property PropertyList As List(Of String)
            Get
                If _PropertyList Is Nothing Then _PropertyList = GetPropertiesList(FilterCriteiraObj, Lexicon.GetLexiconText("TheProperty"))
                Return _PropertyList
            End Get
        End Property
        Private _ReportMode As ReportModeEnum
        Public ReadOnly Property ReportMode As ReportModeEnum
            Get
                ' ReportModeEnum.None doubles as the "not yet computed" marker, so if
                ' GetReportMode itself yields None the lookup repeats on every read.
                If _ReportMode = ReportModeEnum.None Then _ReportMode = GetReportMode(FilterCriteiraObj)
                Return _ReportMode
            End Get
        End Property
        Private _FilterView As List(Of FilterView)
        Public ReadOnly Property FilterView As List(Of FilterView)
            Get
                ' ToList materialises the view once so later reads reuse the same list instead of
                ' re-running the query.
                If _FilterView Is Nothing Then
                    _FilterView = GetFilterEmployeeTypesView().ToList()
                End If
                Return _FilterView
            End Get
        End Property
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Each row is a String array, which is why the numeric entries are converted with
            ' ToString.
            Dim SelectionList As New List(Of String())
            SelectionList.Add({"Amount", (1).ToString(), (3).ToString(), Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)})
            ' A new GradeCrossTab is created on every call rather than cached.
            Return New GradeCrossTab(SelectionList, True)
        End Function
        Public Overrides ReadOnly Property LoadMasterPage As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.ManningBreakdown)
        End Function
        Public Overrides ReadOnly Property LoadStyles As Boolean
            Get
                Return True
            End Get
        End Property
        Public Overrides Sub RegisterDateOptions()
            Dim PayMonth = Helper.GetPostedPayRollMonthDS(DataContext, ClusterCode, PropertyCode)
            ' The newest posted pay month is the default choice; with none posted there is no
            ' default, and the report refuses to run until a pay month is chosen.
            FilterCriteiraObj.DateSelectionList.Add(New DataSourceSelection(Of DateSelectionEnum, String)(DateSelectionEnum.PayMonth, PayMonth.LastOrDefault(), PayMonth, Nothing, Nothing, GetType(String)))
        End Sub
        ''' <summary>
        ''' Registers nothing.
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
        End Sub
        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Employee types are the only multi-selection filter this report registers.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub
        ''' <summary>
        ''' Adds the corporate-date and Hijri-date options, in that order.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.UseCorporateDate)
            AddToFilterCriteiraObj(FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub
        Public Overrides Sub RegisterPrintOptions()
            RegisterDefaultPrintOptions(FilterCriteiraObj)
        End Sub
        ''' <summary>
        ''' Registers nothing.
        ''' </summary>
        Public Overrides Sub RegisterSortGroupOptions()

        End Sub
        ''' <summary>
        ''' Registers nothing.
        ''' </summary>
        Public Overrides Sub RegisterSortingOptions()
        End Sub
        Public Overrides ReadOnly Property ReportMainTitle As String
            Get
                ' The pay month supplies the detail part of the main title.
                Return CStr(GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.ManningBreakdown, MainTitleDetailPartEnum.PayMonth))
            End Get
        End Property
        Public Overrides ReadOnly Property ReportSubTitle1 As String
            Get
                ' No first subtitle is produced for this report.
                Return Nothing
            End Get
        End Property
        Public Overrides ReadOnly Property ValidFilters As Boolean
            Get
                ' AndAlso short-circuits, so with an empty ClusterCode the result is False at once
                ' and CheckPayMonth is never called; all four conditions must hold.
                Return Not String.IsNullOrEmpty(ClusterCode) AndAlso Not String.IsNullOrEmpty(PropertyCode) AndAlso Not String.IsNullOrEmpty(SessionID) AndAlso CheckPayMonth(PayMonth)
            End Get
        End Property

#Region "Helper Methods"
        ''' <summary>
        ''' Private to this class; values start at 1, leaving 0 free as an unset value.
        ''' </summary>
        Private Enum Recordtypes
            HeadCount = 1
            Gender = 2
            Promotion = 3
            AgeGroup = 4
            ServiceYears = 5
            HireSources = 6
        End Enum
        Private Enum Grouptypes
            Current = 1
            Joiners = 2
            Leavers = 3
        End Enum
#End Region
    End Class
End Namespace
