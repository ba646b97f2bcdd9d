' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeHRRemarksRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' HR remarks column. It shows free text left-aligned at width 3, with no format, summary or
''' component override.
''' </summary>
Public Class EmployeeHRRemarksRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.HRRemarks
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Width 3 is applied once, when the size is first built from the report Font style and
            ' cached.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 3
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.HRRemarks
        End Get
    End Property

    ''' <summary>
    ''' Left alignment matches the other text and identifier columns here, rather than the right
    ''' alignment used for the amounts.
    ''' </summary>
    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
