' Bayan copy of the Daltedex report file Daltedex/Business/Reports/MenuRightsCrossTab.vb (the sibling line's report base), in the Bayan types.
Option Explicit On
Imports Raldano.Bayan.Business.TR
Imports Stimulsoft.Report.Components
Namespace Bayan.Business.Reports
''' <summary>
''' Flattens the cross-tab's row headers and title cells after the base setup: row totals off, no
''' rotation, text left-aligned and vertically centred, and styling applied when LoadStyles is on.
''' </summary>
Public Class MenuRightsCrossTab
    Inherits CrossTabReportWithoutGroupingProcessingMethod

    Sub New(ByRef CorssTabSummaryFieldValuesParameter As System.Collections.Generic.List(Of String()))
        MyBase.New(CorssTabSummaryFieldValuesParameter)


    End Sub
    Public Overrides Sub SetCorssTabComponents()
        ' The base setup runs first, so the settings below are applied on top of whatever it sets.
        MyBase.SetCorssTabComponents()

        ' If no component in the template has the CorssTabID name, CrossTab is Nothing and no cell
        ' is changed.
        Dim CrossTab As Stimulsoft.Report.CrossTab.StiCrossTab = CType(Me.Report.GetComponentByName(Me.CorssTabID), Stimulsoft.Report.CrossTab.StiCrossTab)
        If Not CrossTab Is Nothing Then
            Dim CrossTabRow As Stimulsoft.Report.CrossTab.StiCrossRow
            Dim highlightLevel As Integer
            For Each CrossTabRow In CrossTab.GetComponentsList().Where(Function(ByVal x As StiComponent) TypeOf x Is Stimulsoft.Report.CrossTab.StiCrossRow)
                CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossHeader).ShowTotal = False
                CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossField).HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
                CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossField).Angle = 0
                CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossField).VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                If LoadStyles = True Then
                    ' The level comes from the row's name: its last character's index selects the
                    ' header style, and that character, read as an integer, selects the group
                    ' style. For example, "Row1" gives header level 3 and group level 1. A name
                    ' whose last character is not a digit throws on that conversion.
                    highlightLevel = CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossField).Name.Length - 1
                    ApplyStyle(CrossTabRow, CellSize.CellTypeEnum.Header, highlightLevel)
                    ApplyStyle(CrossTabRow, CellSize.CellTypeEnum.Group, CType(CType(CrossTabRow, Stimulsoft.Report.CrossTab.StiCrossField).Name.Substring(highlightLevel, 1), Integer))

                End If

            Next
            ' Title cells get only the header style, with no level.
            For Each CrossTabTitleCell As Stimulsoft.Report.CrossTab.StiCrossTitle In CrossTab.GetComponentsList().Where(Function(ByVal x As StiComponent) TypeOf x Is Stimulsoft.Report.CrossTab.StiCrossTitle)
                CType(CrossTabTitleCell, Stimulsoft.Report.Components.StiText).Angle = 0
                CType(CrossTabTitleCell, Stimulsoft.Report.CrossTab.StiCrossField).HorAlignment = Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
                CType(CrossTabTitleCell, Stimulsoft.Report.CrossTab.StiCrossField).VertAlignment = Stimulsoft.Base.Drawing.StiVertAlignment.Center
                If LoadStyles = True Then
                    ApplyStyle(CrossTabTitleCell, CellSize.CellTypeEnum.Header)
                End If

            Next
        End If
    End Sub

End Class
End Namespace
