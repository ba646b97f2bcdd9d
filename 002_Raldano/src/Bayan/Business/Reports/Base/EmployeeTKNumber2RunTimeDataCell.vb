' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeTKNumber2RunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.TKNumber2, captioned HeaderCaption.TKNumber2 and left aligned,
''' with no format or summary overrides.
''' </summary>
Public Class EmployeeTKNumber2RunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.TKNumber2
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' First read only: the ReportStyle.Font default with Width 2.5, slightly wider than
            ' the TKNumber cell at 2.2; the stored _CellSize is reused after that.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.5
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.TKNumber2
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
