' The report builder's sizes that the Daltedex reports call: the
' page width the data cells take, and the heights of the header, group, data and footer rows (the
' tallest cell of each kind; the default cell size where the report has no cells).
Namespace Daltedex.Business.Reports

    Partial Public MustInherit Class BaseReportBuilder

        Private Function CellSizes() As List(Of CellSize)
            Dim Sizes = DataCellList.Concat(VariableDataCellList).Select(Function(C) C.GetCellSize).Where(Function(S) S IsNot Nothing).ToList()
            If Sizes.Count = 0 Then Sizes.Add(CellSize.GetDefualt(Global.Raldano.Daltedex.Reports.ReportStyle.Regular))
            Return Sizes
        End Function

        ''' <summary>Sum of the data cells' widths.</summary>
        Public ReadOnly Property TotalWidth As Decimal
            Get
                If Not _TotalWidth.HasValue Then _TotalWidth = DataCellList.Sum(Function(C) C.GetCellSize.Width)
                Return _TotalWidth.Value
            End Get
        End Property

        Public ReadOnly Property HeaderHight As Decimal
            Get
                If Not _HeaderHight.HasValue Then _HeaderHight = CellSizes().Max(Function(S) S.HeaderHeight)
                Return _HeaderHight.Value
            End Get
        End Property

        Public ReadOnly Property GroupHeight As Decimal
            Get
                If Not _GroupHeight.HasValue Then _GroupHeight = CellSizes().Max(Function(S) S.GroupHeight)
                Return _GroupHeight.Value
            End Get
        End Property

        Public ReadOnly Property DataCellHight As Decimal
            Get
                If Not _DataCellHight.HasValue Then _DataCellHight = CellSizes().Max(Function(S) S.DataHeight)
                Return _DataCellHight.Value
            End Get
        End Property

        Public ReadOnly Property FooterHight As Decimal
            Get
                If Not _FooterHight.HasValue Then _FooterHight = CellSizes().Max(Function(S) S.TotalHeight)
                Return _FooterHight.Value
            End Get
        End Property

    End Class

End Namespace
