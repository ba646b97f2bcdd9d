' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CrossTabReportWithoutGroupingProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Option Explicit On
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.HR
Imports Stimulsoft.Report.Components
Namespace Bayan.Business.Reports
''' <summary>
''' Cross-tab processing that fills the summaries, the column styles and the row groups directly
''' from the chosen group tabs. Each tab's row components are reached through its FieldType.
''' </summary>
Public Class CrossTabReportWithoutGroupingProcessingMethod
    Inherits CrossTabReportProcessingMethod

    ''' <summary>
    ''' Passes the summary definitions to the base unchanged. Each entry is a string array that
    ''' SetCorssTabComponents reads by index 0 to 3.
    ''' </summary>
    Sub New(ByRef CorssTabSummaryFieldValuesParameter As System.Collections.Generic.List(Of String()))
        MyBase.New(CorssTabSummaryFieldValuesParameter)


    End Sub
    ''' <summary>
    ''' Order matters here. SetComponents fills the tab lists, and SetBehavior may rewrite
    ''' GroupByOption by reference before it is used as the bit mask that picks tabs in the row loop
    ''' below. Every component name is built from CorssTabID, so that must be set before this runs.
    ''' </summary>
    Public Overrides Sub SetCorssTabComponents()
        SetComponents()
        SetBehavior(Me.GroupByOption)
        ' Both title cells are looked up by name and disabled unconditionally, so the template
        ' must contain both names or these lines throw.
        Me.Report.GetComponentByName(Me.CorssTabID & "_LeftTitle").Enabled = False
        Me.Report.GetComponentByName(Me.CorssTabID & "_RightTitle").Enabled = False

        Dim CrossTabSummary As Stimulsoft.Report.CrossTab.StiCrossSummary
        Dim SummaryFieldName As String
        Dim SummaryFormat As String
        'set the summary cells
        For SummaryIndex As Integer = 0 To CorssTabSummaryFieldValues.Count - 1
            ' Summary components are numbered from 1 (_Sum1, _Sum2, ...), one per definition
            ' entry, so the template needs at least as many summaries as entries. Style and
            ' alignment below are applied even to kind 3 entries.
            CrossTabSummary = CType(Me.Report.GetComponentByName(Me.CorssTabID & "_Sum" & (SummaryIndex + 1).ToString), Stimulsoft.Report.CrossTab.StiCrossSummary)
            ' Entry layout is (0) field name, (1) summary type as an integer, (2) kind code and
            ' (3) format. Kind 3 keeps the template's summary as it is, apart from style and
            ' alignment.
            If Not CInt(CorssTabSummaryFieldValues(SummaryIndex)(2)) = 3 Then
                CrossTabSummary.Summary = CType(CInt(CorssTabSummaryFieldValues(SummaryIndex)(1)), Stimulsoft.Report.CrossTab.Core.StiSummaryType)
                SummaryFieldName = Me.DataSetNames(0) & "." & CorssTabSummaryFieldValues(SummaryIndex)(0)
                ' Kind 1 treats (3) as a literal format string. For example, ("Amount", "0", "1",
                ' "#,##0") with data set "Data" gives the value {Data.Amount}, shown through a
                ' custom #,##0 format.
                If CInt(CorssTabSummaryFieldValues(SummaryIndex)(2)) = 1 Then
                    SummaryFormat = CorssTabSummaryFieldValues(SummaryIndex)(3)
                    CrossTabSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(SummaryFormat)
                    CrossTabSummary.Value.Value = "{" & SummaryFieldName & "}"
                Else
                    ' Any other kind treats (3) as a second column that holds the format, so the
                    ' format is applied per row by the expression. For example, ("Amount", t, "2",
                    ' "Fmt") gives {Format(Data.Fmt,Data.Amount)} with a general text format.
                    SummaryFormat = Me.DataSetNames(0) & "." & CorssTabSummaryFieldValues(SummaryIndex)(3)
                    CrossTabSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService()
                    CrossTabSummary.Value.Value = "{Format(" & SummaryFormat & "," & SummaryFieldName & ")}"
                End If
            End If
            ApplyStyle(CrossTabSummary, CellSize.CellTypeEnum.Data)
            CrossTabSummary.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
        Next

        ' Column headers and column totals are restyled only when LoadStyles is set, whereas the
        ' summaries above are styled regardless.
        If LoadStyles = True Then
            Dim Index As Integer
            Dim ColumnTotalIndex As Integer
            Dim CrossTabColumn As Stimulsoft.Report.CrossTab.StiCrossColumn
            Dim CrossTabColumnTotal As Stimulsoft.Report.CrossTab.StiCrossColumnTotal
            ' Index starts at 0, so the first name tried is _Column1. The walk advances until a
            ' lookup yields Nothing, so template column numbering must be contiguous or later
            ' columns stay unstyled.
            CrossTabColumn = CType(Report.GetComponents().Item(CorssTabID & "_Column" & (Index + 1).ToString), Stimulsoft.Report.CrossTab.StiCrossColumn)
            'set in title column 
            While (CrossTabColumn Is Nothing = False)
                ApplyStyle(CrossTabColumn, CellSize.CellTypeEnum.Header)
                CrossTabColumn.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                Index += 1
                CrossTabColumn = CType(Report.GetComponents().Item(CorssTabID & "_Column" & (Index + 1).ToString), Stimulsoft.Report.CrossTab.StiCrossColumn)
            End While
            'set in total column
            CrossTabColumnTotal = CType(Report.GetComponents().Item(CorssTabID & "_ColTotal" & (ColumnTotalIndex + 1).ToString), Stimulsoft.Report.CrossTab.StiCrossColumnTotal)
            ' Same contiguous walk over _ColTotal1, _ColTotal2, ... using the total style.
            While (CrossTabColumnTotal Is Nothing = False)
                ApplyStyle(CrossTabColumnTotal, CellSize.CellTypeEnum.Total)
                CrossTabColumnTotal.VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

                ColumnTotalIndex += 1
                CrossTabColumnTotal = CType(Report.GetComponents().Item(CorssTabID & "_ColTotal" & (ColumnTotalIndex + 1).ToString), Stimulsoft.Report.CrossTab.StiCrossColumnTotal)
            End While
        End If
        ' Counts the tabs handled so far, and this 1-based position is passed to ApplyStyle so
        ' each group level can be styled by its depth. Only tabs whose GroupBy flags share a bit
        ' with GroupByOption are handled, in list order.
        Dim ShowTotalNumber As Integer = 0
        'loop overall group by field 
        For Each GroupTab As GroupTab In GroupTabs.FindAll(Function(ByVal x As GroupTab) (x.GroupBy And Me.GroupByOption) <> 0)
            ShowTotalNumber += 1
            ' The sort-ordered field name becomes the row value and a separate field becomes the
            ' displayed value, both qualified by the first data set name.
            Me.AddConditionValueToCrossTabRow(Me(GroupTab.FieldType), Me.DataSetNames(0), GroupTab.GetFieldNameSortOrder(GroupBySortingValue))
            Me.AddConditionDispalyValueToCrossTabRow(Me(GroupTab.FieldType), Me.DataSetNames(0), GroupTab.GetDispalyValueField())
            CType(Me(GroupTab.FieldType), Stimulsoft.Report.CrossTab.StiCrossHeader).ShowTotal = True
            CType(Me(GroupTab.FieldType), Stimulsoft.Report.CrossTab.StiCrossField).HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            CType(Me(GroupTab.FieldType), Stimulsoft.Report.CrossTab.StiCrossField).VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

            ' A tab without an Angle gets its title rotated back to 0. A tab with an Angle set
            ' leaves the template's angle untouched here.
            If Not GroupTab.Angle.HasValue Then
                CType(Me.CrossTabTitleRow(GroupTab.FieldType), Stimulsoft.Report.Components.StiText).Angle = 0
            End If
            CType(Me.CrossTabTitleRow(GroupTab.FieldType), Stimulsoft.Report.Components.StiSimpleText).Text.Value = GroupTab.TabTitle
            CType(Me.CrossTabTitleRow(GroupTab.FieldType), Stimulsoft.Report.CrossTab.StiCrossField).VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
            ' The row total shows only when the tab asks for it and either detail totals are on or
            ' the report is summarized. For example, ShowTotal True with both report flags False
            ' still disables the total row.
            If GroupTab.ShowTotal = True And (ShowTotalInDetail = True Or Me.SummarizedReport = True) Then
                CType(Me.CrossTabRowTotal(GroupTab.FieldType), Stimulsoft.Report.Components.StiSimpleText).Text.Value = GroupTab.TotalTabTitle
                CType(Me.CrossTabRowTotal(GroupTab.FieldType), Stimulsoft.Report.CrossTab.StiCrossField).VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center

            Else
                Me.DisableTotalCrossTabRow(Me(GroupTab.FieldType))
            End If
            If LoadStyles = True Then
                ApplyStyle(Me.CrossTabTitleRow(GroupTab.FieldType), CellSize.CellTypeEnum.Header)
                ApplyStyle(Me(GroupTab.FieldType), CellSize.CellTypeEnum.Group, ShowTotalNumber)

                ' Total cells are styled only when detail totals are on or the report is
                ' summarized.
                If ShowTotalInDetail = True Or Me.SummarizedReport = True Then
                    ApplyStyle(Me.CrossTabRowTotal(GroupTab.FieldType), CellSize.CellTypeEnum.Total)
                End If
            End If
        Next
    End Sub


End Class
End Namespace
