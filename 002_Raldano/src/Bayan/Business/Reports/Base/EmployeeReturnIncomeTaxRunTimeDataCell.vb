' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeReturnIncomeTaxRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Check box cell for FieldName.ReturnIncomeTax; unlike the money columns here it supplies no
    ''' format and no summaries.
    ''' </summary>
    Public Class EmployeeReturnIncomeTaxRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.ReturnIncomeTax
            End Get
        End Property

        ''' <summary>
        ''' None together with the Nothing from FormatString means this cell provides no number
        ''' format, in contrast to the FixedOnValue currency cells.
        ''' </summary>
        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.None
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Sized from the ReportStyle.FoxTime default and set to Width 2.4 on the first read, wider
        ''' than the ReturnSS check box cell at 1.5.
        ''' </summary>
        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 2.4
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.ReturnIncomeTax
            End Get
        End Property

        ''' <summary>
        ''' Right aligned like the currency cells, even though no currency format is applied.
        ''' </summary>
        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
            End Get
        End Property

        ''' <summary>
        ''' False, and SetValidSummaryTypeList is not overridden, so this class adds no summary
        ''' types to _ValidSummaryTypeList.
        ''' </summary>
        Public Overrides ReadOnly Property HaveSummary() As Boolean
            Get
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Same StiCheckBox component id as the ReturnSS cell, so both return-flag columns are
        ''' check box components.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentID() As Stimulsoft.Report.StiComponentId
            Get
                Return Stimulsoft.Report.StiComponentId.StiCheckBox
            End Get
        End Property
    End Class
End Namespace
