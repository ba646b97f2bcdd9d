' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeInkindAllowanceRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports

    ''' <summary>
    ''' In-kind allowance amount column whose heading is set per instance. Several columns of this
    ''' class can therefore show different headings over the same field.
    ''' </summary>
    Public Class EmployeeInkindAllowanceRunTimeDataCell
        Inherits RunTimeDataCell

        ''' <summary>
        ''' Inside New, the parameter shadows the HeaderCaption property, so this stores the
        ''' argument itself.
        ''' </summary>
        Public Sub New(HeaderCaption As String)
            _RunTimeHeaderCaption = HeaderCaption
        End Sub

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.InkindAllowanceAmount
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' Cached on first read, with the 2.4 width shared by all amount columns.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 2.4
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                ' Returns Nothing because the heading comes from the string passed to New, not
                ' from a fixed HeaderCaption value.
                Return Nothing
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
            End Get
        End Property

        Public Overrides ReadOnly Property HaveSummary() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Only these summary types are offered for this column.
        ''' </summary>
        Public Overrides Sub SetValidSummaryTypeList()
            'Visibility
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Visibility)

            'None
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.None)

            'Sum
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Sum)

            'Avg
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Avg)
        End Sub
    End Class
End Namespace
