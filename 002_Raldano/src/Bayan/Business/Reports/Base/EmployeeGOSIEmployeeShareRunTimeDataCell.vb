' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeGOSIEmployeeShareRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Employee GOSI share column. It shows a right-aligned currency amount sized from the FoxTime
    ''' style. Its summary choices are visibility, none, sum and average.
    ''' </summary>
    Public Class EmployeeGOSIEmployeeShareRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.GOSIEmployeeShare
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                ' The decimal count comes from the base CurrencyDecimals, so changing that value
                ' changes this column's displayed precision too.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' The first read creates the default size from ReportStyle.FoxTime, not
                ' ReportStyle.Font as the salary columns use, then sets width 2.4. The result is
                ' cached in _CellSize.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 2.4
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                ' The namespace qualification names the HeaderCaption type explicitly rather than
                ' this property, which has the same name.
                Return Business.Reports.HeaderCaption.GOSIEmployeeShare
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
        ''' The salary columns add Sum, Avg, Max and Min. This column instead adds Visibility and
        ''' None plus Sum and Avg, so Max and Min are not among its choices.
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
