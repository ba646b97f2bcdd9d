' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeTotalAllowancesRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.TotalAllowances: right aligned, currency formatted with
''' FixedOnValue, and summarisable like NetSalary and SCAmount.
''' </summary>
Public Class EmployeeTotalAllowancesRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.TotalAllowances
        End Get
    End Property

    Public Overrides ReadOnly Property FormatCellType As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
    End Property

    Public Overrides ReadOnly Property FormatString As String
        Get
            ' Evaluated on each read from CurrenyFormat and the current CurrencyDecimals, so the
            ' decimal count in force at read time decides the expression.
            Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' First read takes the ReportStyle.Font default and sets Width to 2.4; the same stored
            ' size is handed back on later reads.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.4
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.TotalAllowances
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
        End Get
    End Property

    Public Overrides ReadOnly Property HaveSummary As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Offers Sum, Avg, Max and Min for the column by appending them in that order to the inherited
    ''' _ValidSummaryTypeList, which is not cleared first, so any earlier entries stay ahead of
    ''' them.
    ''' </summary>
    Public Overrides Sub SetValidSummaryTypeList()
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Sum)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Avg)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Max)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Min)
    End Sub

End Class
End Namespace
