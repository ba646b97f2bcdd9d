' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeInterfaceCodeRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell bound to FieldName.EmployeeInterfaceCode, headed by
''' HeaderCaption.EmployeeInterfaceCode and left aligned; it overrides no format or summary members.
''' </summary>
Public Class EmployeeInterfaceCodeRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.EmployeeInterfaceCode
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Built lazily: the first read takes the ReportStyle.Font default from
            ' CellSize.GetDefualt and sets Width to 4.5, the widest of these cells; once _CellSize
            ' is stored, later reads return it without reapplying the width.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 4.5
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.EmployeeInterfaceCode
        End Get
    End Property

    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
