' Builds a vacation statement report for employees over a date range, on top of BayanReportBase.
' The Register overrides put three date selections, multi-selection lists for employees, types,
' admin units, occupations and vacation types, employee status, and number or name sorting into
' FilterCriteiraObj. getDatasource fetches the vacation rows only when ValidFilters finds cluster,
' property, session and both dates set. No processing method is supplied, so the rows go to the
' layout unchanged. The main title shows the from/to dates, which ties it to the date selections.
Imports C = Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Reports
Imports _DB = Raldano.Bayan.Business.Reports.DBFunctions
Namespace Bayan.Business.Reports
    '''<summary>
    ''' ÊÞÑíÑ ßÔÝ ÇáÇÓÊÍÞÇÞÇÊ
    '''</summary>
    Partial Public Class VacationStatementReport
        Inherits BayanReportBase

#Region "Options"

        ''' <summary>
        ''' ÇáÑÌÇÁ ÊÍÏíÏ ße ãä ÈíÇäÇË ÇáãÇÏÉ ĘßæäةãäÞæá 
        ''' ááĘÓÌíá æ ãä ÈíÇäÇË ÇáÊÓßíä
        ''' </summary>
        Public Overrides ReadOnly Property FilterMode() As FilterModeEnum
            Get
                ' HR mode, unlike the Payroll mode of the head-count report.
                Return FilterModeEnum.HR
            End Get
        End Property

        ''' <summary>
        ''' ĘÍãíá ÇáÈíÇäÇĘ
        ''' </summary>
        Public Overrides Function getDatasource() As System.Collections.Generic.List(Of System.Collections.IEnumerable)

            ' If any required filter is missing, a ReportException is thrown and no query runs.
            If Not Me.ValidFilters Then
                Throw New ReportException
            End If
            Dim ld As New List(Of System.Collections.IEnumerable)


            ' The vacation view rows become the single entry of the returned list.
            Dim VacationStatement As List(Of C.VacationStatementView) = GetVacationStatementReport()
            ld.Add(VacationStatement)

            Return ld
        End Function

        ''' <summary>
        ''' ÇáÊÍŢŢ ãä ÇáÓáÇãÉ ÇáİáÊŃíĺ
        ''' </summary>
        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' Unlike the year-based report, this one checks the two dates for Nothing rather
                ' than for empty text, so both ends of the range are required.
                If String.IsNullOrEmpty(Me.ClusterCode) OrElse String.IsNullOrEmpty(Me.PropertyCode) OrElse String.IsNullOrEmpty(Me.SessionID) OrElse Me.FromDate Is Nothing OrElse Me.ToDate Is Nothing Then Return False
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
            ' The layout bytes come from the shared report functions, keyed by the
            ' VacationStatement enum member.
            Return Raldano.Bayan.Reports.Functions.GetReprot(Raldano.Bayan.Reports.ReportEnum.VacationStatement)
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
        ''' áÇĘæĚĎ ÏÇáÉ ááããÓÞ
        ''' </summary>
        Public Overrides Function GetProcessMethod() As BaseProcessingMethod
            ' Nothing here means no cross-tab or other processing step is applied to the rows.
            Return Nothing
        End Function

#End Region

#Region "Filters "

        ''' <summary>
        ''' ÎíÇÑÇĘ ÇáÊÇÑíÎ ÇáĘě íĘă ÊÍĎíĎ äăíĘĺÇ İě ÇáĘŢŃíŃ
        ''' ÇáÇÎĘíÇÑ ÇáÇæá íĹÎĐ ÇáŢíăÉ ÇáăÍĎĎÉ ÝíĺÇ ÚäĎ ÚŃÖ ÇáŢÇÆăÉ ÇáÇÎĘíÇŃíÉ
        ''' æ íăßä Ăä íÍĘæě Úáě ÊçíÇÑ šíŃ ÇáÊÍŢŢ ăä ãĎě ÕÍÉ ĚăíÚ ÇáÊŢÇííŃ ÇáäÇÊĚÉ Úä ÊáßÇ ÇáÇÎĘíÇŃÇĘ
        ''' </summary>
        Public Overrides Sub RegisterDateOptions()
            ' The vacation period selection is enabled and accepts dates outside the period.
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Period_Vacations, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            ' TillDate is registered but disabled and rejects dates outside the period, so it is
            ' listed without being usable.
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.TillDate, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = False, .Enable = False}))
            ' The free query range is enabled and, like the vacation period, accepts dates outside
            ' the period.
            Me.FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.Query, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        ''' <summary>
        ''' ÇäÒá ÖÝĘ ÈíÇäÇĘ ÊÌăíÚ æ ÊÑĘíÈ
        ''' </summary>
        Public Overrides Sub RegisterGroupingOptions()

        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' The five lists are flag values joined with Or, so one call registers all of them;
            ' removing a flag removes that filter list.
            Helper.RegisterMultiSelectionOptions(Me.FilterCriteiraObj, MultiSelectionArrays.Employees _
                                                                Or MultiSelectionArrays.EmployeeTypes _
                                                                Or MultiSelectionArrays.AdminUnits _
                                                                Or MultiSelectionArrays.Occupations _
                                                                Or MultiSelectionArrays.VacationTypes)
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
            ' No mode argument is passed here, while the head-count report passes Payroll
            ' explicitly.
            AddEmployeeStatusOption()

        End Sub

        Public Overrides Sub RegisterPrintOptions()
            Helper.RegisterDefaultPrintOptions(Me.FilterCriteiraObj)
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()

        End Sub

        Public Overrides Sub RegisterSortingOptions()
            ' Sorting by employee number is registered before sorting by name, and the two are
            ' added in that order.
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeNumber)
            Helper.AddToFilterCriteiraObj(Me.FilterCriteiraObj, ReportSortingOption.EmployeeName)

        End Sub


#End Region


#Region "Headers"


        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' FromToDate makes the title show the same range that ValidFilters requires.
                Return Me.GetReportMainTitle(Raldano.Bayan.Reports.ReportEnum.VacationStatement, MainTitleDetailPartEnum.FromToDate)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                Return Me.GetSubTitle(SubTitle1Enum.EmployeeTypes)
            End Get
        End Property

        Public Overrides ReadOnly Property ReportSubTitle2() As String
            Get
                ' Only document status goes into the second subtitle, while the head-count report
                ' also adds employee status there.
                Return Me.GetSubTitle(SubTitle2Enum.DocumentStatus)
            End Get
        End Property

#End Region

        Public Overrides ReadOnly Property ApplyLexicon() As Boolean
            Get
                ' Turning on the lexicon lets report labels use lexicon text.
                Return True
            End Get
        End Property
    End Class
End Namespace
