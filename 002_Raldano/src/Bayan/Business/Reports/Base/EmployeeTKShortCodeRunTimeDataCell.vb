' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeTKShortCodeRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.TKShortCode, captioned HeaderCaption.TKShortCode and left
''' aligned, with no format string or summary overrides.
''' </summary>
Public Class EmployeeTKShortCodeRunTimeDataCell
    Inherits RunTimeDataCell



    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.TKShortCode
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Built on the first read from the ReportStyle.Font default with Width 3, wider than
            ' the TKNumber and TKNumber2 cells; the stored _CellSize is returned unchanged
            ' afterwards.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 3
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.TKShortCode
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
