' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeFixedSCAmountRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports
''' <summary>
''' Fixed SC amount column. It is right-aligned, has no format expression and no summary, and its
''' component kind is overridden.
''' </summary>
Public Class EmployeeFixedSCAmountRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.FixedSCAmount
        End Get
    End Property
    ''' <summary>
    ''' No fixed formatting is requested, which is why FormatString below returns Nothing instead of
    ''' a currency expression.
    ''' </summary>
    Public Overrides ReadOnly Property FormatCellType As ReportProcessingMethod.FormatCellTypeEnum
        Get
            Return ReportProcessingMethod.FormatCellTypeEnum.None
        End Get
    End Property

    Public Overrides ReadOnly Property FormatString As String
        Get
            Return Nothing
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' The default size for the report font is created once, on the first read, and widened
            ' to 2.4 only then.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.4
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.FixedSCAmount
        End Get
    End Property

    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
        End Get
    End Property

    ''' <summary>
    ''' False means no group summary is offered, and this class adds no summary kinds of its own.
    ''' </summary>
    Public Overrides ReadOnly Property HaveSummary As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The raw integer 5 is cast to StiComponentId instead of naming a member, so the kind chosen
    ''' is whichever enum member has that value.
    ''' </summary>
    Public Overrides ReadOnly Property ComponentID As StiComponentId
        Get
            Return CType(5, StiComponentId)
        End Get
    End Property

End Class
End Namespace
