' Builds a monthly employee head-count report for one chosen year on top of BayanReportBase. The
' Register overrides fill FilterCriteiraObj with the year combo box, employee type and status
' choices, three admin-unit grouping levels and print options. The Year property later reads the
' chosen year back from that same object under the same lexicon label. getDatasource checks
' ValidFilters before fetching the month rows, GetProcessMethod arranges them as a three-level
' summarized cross-tab, and the header properties describe the year and the filters chosen.
Imports C = Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Reports
Imports _DB = Raldano.Bayan.Business.Reports.DBFunctions

Namespace Bayan.Business.Reports
    '''<summary>
    ''' ÇáÚĎĎ ÇáÔĺŃí ááãćęŮíä
    '''</summary>
    Partial Public Class HeadCountByMonthReport
        Inherits BayanReportBase

#Region "Options"

        ''' <summary>
        ''' Cached year text; it stays null or empty until the Year getter finds a value in the
        ''' filter criteria.
        ''' </summary>
        Private _Year As String
        ''' <summary>
        ''' ÇáÓäÉ
        ''' </summary>
        Public ReadOnly Property Year() As String
            Get
                ' The read is lazy: while the cache is null or empty, each access queries the
                ' filter criteria again, but once a year is found it is reused and later changes
                ' to FilterCriteiraObj are not seen.
                If String.IsNullOrEmpty(Me._Year) Then
                    ' The lookup key is the lexicon text for "Year", the same label
                    ' RegisterOtherOptions gives the year combo box, so the two must stay in step
                    ' or no year is found and ValidFilters fails.
                    Me._Year = Helper.GetIntegerSingleValue(Me.FilterCriteiraObj, Lexicon.GetLexiconText("Year"))
                End If
                Return Me._Year
            End Get
        End Property

        ''' <summary>
        ''' ÇáÑÌÇÁ ÊÍÏíÏ ße ãä ÈíÇäÇË ÇáãÇÏÉ ĘßæäةãäÞæá 
        ''' ááĘÓÌíá æ ãä ÈíÇäÇË ÇáÊÓßíä
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                ' Payroll mode is also what RegisterOtherOptions passes to
                ' AddEmployeeStatusOption, so the status choices match this mode.
                Return FilterModeEnum.Payroll
            End Get
        End Property

        ''' <summary>
        ''' ĘÍãíá ÇáÈíÇäÇĘ
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

            ' Validation comes first so nothing is queried without cluster, property, session and
            ' year; the caller gets a ReportException instead.
            If Not Me.ValidFilters Then
                Throw New ReportException
            End If
            Dim ld As New List(Of System.Collections.IEnumerable)

            ' The returned list holds a single data set, the month view rows, as its only entry.
            Dim HeadCountByMonth As List(Of C.HeadCountByMonthView) = GetHeadCountByMonthReport()
            ld.Add(HeadCountByMonth)

            Return ld
        End Function

        ''' <summary>
        ''' ÇáÊÍŢŢ ãä ÇáÓáÇãÉ ÇáİáÊŃíĺ
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' All four values must be non-empty. Evaluating Year here triggers its lazy read
                ' from the filter criteria.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) OrElse String.IsNullOrEmpty(Me.Year) Then Return False
                Return True
            End Get
        End Property

        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#End Region

#Region "Report"

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                Return True
            End Get
        End Property

        Public Overrides Function LoadReport() As Byte()
            ' The layout is fetched as bytes from the shared report functions, keyed by the
            ' HeadCountByMonth report enum member.
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.HeadCountByMonth)
        End Function

        ''' <summary>
        ''' ÊÍãíá Çáæëăíä
        ''' </summary>
        Public Overrides ReadOnly Property LoadStyles() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' ÊÍŃíß ÇáÈíÇäÇĘ ćİŢ ÏÇáÉ ßÊÇČíÉ
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod

            Dim l As New List(Of String())

            ' Each string array describes one summarized field: the EmployeeCount column, the
            ' integers 1 and 3 passed as text, and a number format expression for displaying the
            ' totals.
            l.Add({"EmployeeCount", CInt(1).ToString, CInt(3).ToString, Helper.GetStringFormatExpression(Helper.StringFormatEnum.NumberFormat, Nothing)})

            ' The cross-tab receives the whole field list, so adding another array here adds
            ' another summarized field.
            Return New ThreeLevelSummarizedCrossTab(l)
        End Function

#End Region

#Region "Filters "

        ''' <summary>
        ''' ÎíÇÑÇĘ ÇáÊÇÑíÎ ÇáĘě íĘă ÊÍĎíĎ äăíĘĺÇ İě ÇáĘŢŃíŃ
        ''' ÇáÇÎĘíÇÑ ÇáÇæá íĹÎĐ ÇáŢíăÉ ÇáăÍĎĎÉ ÝíĺÇ ÚäĎ ÚŃÖ ÇáŢÇÆăÉ ÇáÇÎĘíÇŃíÉ
        ''' æ íăßä Ăä íÍĘæě Úáě ÊçíÇÑ šíŃ ÇáÊÍŢŢ ăä ãĎě ÕÍÉ ĚăíÚ ÇáÊŢÇííŃ ÇáäÇÊĚÉ Úä ÊáßÇ ÇáÇÎĘíÇŃÇĘ
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()

        End Sub

        ''' <summary>
        ''' ÇäÒá ÖÝĘ ÈíÇäÇĘ ÊÌăíÚ æ ÊÑĘíÈ
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()
            ' The flag values are combined with Or, so one call offers all three admin-unit levels
            ' together.
            RegisterGroupOptions(Me.FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel)
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.EmployeeTypes)
        End Sub

        ''' <summary>
        ''' ÇÎĘíÇÑÇĘ ÎÇŐÉ ÈÇáÊŢŃíŃ
        ''' </summary>
        Public Overrides Sub RegisterOptions()
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, OptionsEnum.HijriDates)
        End Sub

        ''' <summary>
        ''' ÇÎĘíÇÑíä ÎÇŐíä ÈÇáÊŢŃíŃ åãÇ ÍÇáÉ ÇáãćęŮíä æ äćÚ ÇáÊŢŃíŃ
        ''' </summary>
        Public Overrides Sub RegisterOtherOptions()
            ' Employee status is registered in Payroll mode, and the year combo box that follows
            ' is filled from the years found for the current cluster and property.
            AddEmployeeStatusOption(FilterModeEnum.Payroll)

            '== Year ==
            Helper.AddOtherOptionsToFilterCriteiraObj(Me.FilterCriteiraObj, Helper.GetFilterSourceView(Of String, String)(Helper.GetYearDS(Me.DataContext, Me.ClusterCode, Me.PropertyCode)), OtherOptionsEnum.ComboBox, Lexicon.GetLexiconText("Year"))
        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
            Helper.RegisterDefaultSortGroupOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortingOptions()

        End Sub


#End Region

#Region "Headers"


        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title carries the chosen year as its detail part.
                Return Me.GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.HeadCountByMonth, MainTitleDetailPartEnum.Year)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Me.GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                Return Me.GetSubTitle(SubTitle2Enum.DocumentStatusAndEmployeesStatus)
            End Get
        End Property

#End Region
    End Class
End Namespace
