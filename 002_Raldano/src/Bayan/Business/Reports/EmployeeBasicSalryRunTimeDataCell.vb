' Defines the basic salary column: a right-aligned, currency-formatted cell that offers group
' summaries. Its format string is rebuilt on each read from the shared CurrencyDecimals. Its
' summary list is filled when ValidSummaryTypeList is first read while empty.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports

    Public Class EmployeeBasicSalryRunTimeDataCell
        Inherits RunTimeDataCell

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Reports.HeaderCaption.BasicSalary
            End Get
        End Property

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.BasicSalary
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' FixedOnValue pairs with the currency FormatString below; the base class returns
                ' None and Nothing for these two.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                ' CurrencyDecimals is shared by every cell and read on each call, so a value of 2
                ' is passed as the text "2"; if it is never set it is 0.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CStr(CurrencyDecimals))
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    _CellSize.Width = 2.4
                End If
                Return _CellSize
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
            End Get
        End Property

        ''' <summary>
        ''' Pairs with the four summary types added below; the base default is False.
        ''' </summary>
        Public Overrides ReadOnly Property HaveSummary() As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' ValidSummaryTypeList calls this only while the list is empty, so through that property
        ''' Sum, Avg, Max and Min are added once, in that order.
        ''' </summary>
        Public Overrides Sub SetValidSummaryTypeList()
            _ValidSummaryTypeList.Add(StiGroupSummaryType.Sum)
            _ValidSummaryTypeList.Add(StiGroupSummaryType.Avg)
            _ValidSummaryTypeList.Add(StiGroupSummaryType.Max)
            _ValidSummaryTypeList.Add(StiGroupSummaryType.Min)
        End Sub

    End Class

End Namespace
