' The report builder's column and group-band preparation, which GenerateReport calls and the first
' commit does not hold: the dynamic fields the user chose in the filter (the report's own list where
' the filter carries none), and the report's group bands.
Namespace Daltedex.Business.Reports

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
            For Each Cell As RunTimeDataCell In _DynamicFields.Where(Function(x) x.Selected).OfType(Of RunTimeDataCell)()
                DataCellList.Add(Cell)
                VariableDataCellList.Add(Cell)
            Next

            If GroupBandList.Count = 0 Then FillGroupBands()
        End Sub

    End Class

End Namespace
