' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeDueSalryRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports
''' <summary>
''' Due-salary column cell. It binds the DueSalary field and shows it as a right-aligned currency
''' amount. The report can total it by sum, average, maximum or minimum.
''' </summary>
Public Class EmployeeDueSalryRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.DueSalary
        End Get
    End Property

    Public Overrides ReadOnly Property FormatCellType As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
        End Get
    End Property

    Public Overrides ReadOnly Property FormatString As String
        Get
            ' The currency expression takes its decimal count from the base CurrencyDecimals, so
            ' the precision shown follows that value and is not fixed in this class.
            Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.CurrenyFormat, CurrencyDecimals)
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' The size is built lazily on the first read and cached in the base _CellSize field.
            ' The 2.4 width is applied only at that point, so later reads return the same object
            ' without resetting it.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.4
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.DueSalary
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
    ''' These four summary kinds are appended to the base list without clearing it first.
    ''' </summary>
    Public Overrides Sub SetValidSummaryTypeList()
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Sum)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Avg)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Max)
        _ValidSummaryTypeList.Add(StiGroupSummaryType.Min)
    End Sub
End Class
End Namespace
