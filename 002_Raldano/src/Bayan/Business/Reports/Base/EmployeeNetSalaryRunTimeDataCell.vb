' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeNetSalaryRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.NetSalary: a right-aligned currency value whose column can
''' carry group summaries.
''' </summary>
Public Class EmployeeNetSalaryRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.NetSalary
        End Get
    End Property

    ''' <summary>
    ''' FixedOnValue is paired with the currency expression from FormatString below.
    ''' </summary>
    Public Overrides ReadOnly Property FormatCellType As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt on every read from Helper.GetStringFormatExpression with CurrenyFormat and the
    ''' current CurrencyDecimals, so a changed decimal count shows on the next read instead of being
    ''' cached.
    ''' </summary>
    Public Overrides ReadOnly Property FormatString As String
        Get
            Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' First read only: the ReportStyle.Font default with Width 2.4, the same width as the
            ' SCAmount and TotalAllowances currency cells.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.4
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.NetSalary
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
    ''' Goes with HaveSummary returning True; appends Sum, Avg, Max and Min, in that order, to the
    ''' inherited _ValidSummaryTypeList without clearing it, so any entries already there stay ahead
    ''' of these.
    ''' </summary>
    Public Overrides Sub SetValidSummaryTypeList()
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Sum)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Avg)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Max)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Min)
    End Sub
End Class
End Namespace
