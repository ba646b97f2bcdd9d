' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeCurrentBasicSalryRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports
''' <summary>
''' Column for the current basic salary. It is currency-formatted with FixedOnValue, right-aligned,
''' takes its caption from HeaderCaption.BasicSalary, and can be summarised.
''' </summary>
Public Class EmployeeCurrentBasicSalryRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.CurrentBasicSalary
        End Get
    End Property

    Public Overrides ReadOnly Property FormatCellType As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
    End Property

    Public Overrides ReadOnly Property FormatString As String
        Get
            ' The number of decimals comes from the inherited CurrencyDecimals through the shared
            ' currency format helper.
            Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            If _CellSize Is Nothing Then
                ' Unlike the allowance and deduction columns, this column takes its default size
                ' from ReportStyle.Font. The width is 2.4 and the object is cached after the first
                ' read.
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.4
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.BasicSalary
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
    ''' Offers Sum, Avg, Max and Min, but not the Visibility and None entries the allowance and
    ''' deduction columns add. Repeated calls append duplicates.
    ''' </summary>
    Public Overrides Sub SetValidSummaryTypeList()
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Sum)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Avg)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Max)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Min)
    End Sub

End Class
End Namespace
