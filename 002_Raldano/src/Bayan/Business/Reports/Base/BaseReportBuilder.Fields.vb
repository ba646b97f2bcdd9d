' The report builder's column and group-band preparation, which GenerateReport calls and the first
' commit does not hold: the fixed number and name columns (1.6 + 5 wide, the 6.6 the group and footer
' rows keep for their title and head count), then the dynamic fields the user chose in the filter
' (the report's own list where the filter carries none), and the report's group bands.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports

    Partial Public MustInherit Class BaseReportBuilder

        Private Sub PrepareDynamicFieldsAndGroupBands()
            Dim Selection = FilterCriteiraObj.MultiSelectionList.OfType(Of DataSourceSelection(Of MultiSelectionArrays, BaseRunTimeDataCell)).FirstOrDefault(Function(x) x.Type = MultiSelectionArrays.DynamicFields)
            If Selection IsNot Nothing AndAlso Selection.DataSource IsNot Nothing Then
                _DynamicFields = Selection.DataSource
            Else
                _DynamicFields = FillDynamicFields()
            End If

            DataCellList.Clear()
            VariableDataCellList.Clear()
            DataCellList.Add(New EmployeeNumberRunTimeDataCell)
            ' The name column counts the employees of each group and of the report.
            DataCellList.Add(New EmployeeNameRunTimeDataCell With {.SummaryType = StiGroupSummaryType.Count})
            For Each Cell As RunTimeDataCell In _DynamicFields.Where(Function(x) x.Selected).OfType(Of RunTimeDataCell)()
                DataCellList.Add(Cell)
                VariableDataCellList.Add(Cell)
            Next

            If GroupBandList.Count = 0 Then FillGroupBands()
        End Sub

    End Class

End Namespace
