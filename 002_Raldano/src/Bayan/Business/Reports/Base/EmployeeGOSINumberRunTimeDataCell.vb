' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeGOSINumberRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' GOSI number column. It shows a left-aligned value three units wide and overrides no format,
''' summary or component kind, so those come from the base.
''' </summary>
Public Class EmployeeGOSINumberRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.GOSINumber
        End Get
    End Property


    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' The size is built from the report Font style on the first read only and then widened
            ' to 3. Later reads return the cached object.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 3
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.GOSINumber
        End Get
    End Property

    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property


End Class
End Namespace
