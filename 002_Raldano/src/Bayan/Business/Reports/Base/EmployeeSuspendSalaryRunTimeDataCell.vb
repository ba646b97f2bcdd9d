' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeSuspendSalaryRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Currency cell for FieldName.SuspendSalary, right aligned and summarisable; it sizes from
    ''' ReportStyle.FoxTime rather than ReportStyle.Font, and its summary choices differ from those
    ''' of NetSalary and SCAmount.
    ''' </summary>
    Public Class EmployeeSuspendSalaryRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.SuspendSalary
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                ' Built fresh on every read from CurrenyFormat and the current CurrencyDecimals,
                ' so it follows changes to the decimal count.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' On the first read the ReportStyle.FoxTime default is fetched and given Width
                ' 2.4; the stored size is returned as is after that.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 2.4
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.SuspendSalary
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
        ''' Appends Visibility, None, Sum and Avg, in that order, without clearing
        ''' _ValidSummaryTypeList; Max and Min, which NetSalary, SCAmount and TotalAllowances offer,
        ''' are not added, while Visibility and None, which those cells leave out, are.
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
