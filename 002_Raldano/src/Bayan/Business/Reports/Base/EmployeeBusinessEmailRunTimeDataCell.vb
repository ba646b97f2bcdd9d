' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeBusinessEmailRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column for the business email field. It is left-aligned and takes its caption from
''' HeaderCaption.BusinessEmail.
''' </summary>
Public Class EmployeeBusinessEmailRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.BusinessEmail
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' The size is built once from the report font's default size and cached in _CellSize.
            ' Its width of 4.5 is wider than the 3.5 used by the attendance record column.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 4.5
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.BusinessEmail
        End Get
    End Property

    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
