' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeLockerNumberRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.LockerNumber, captioned HeaderCaption.LockerNumber and left
''' aligned; it is one unit narrower than the locker combination cell (3 against 4).
''' </summary>
Public Class EmployeeLockerNumberRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.LockerNumber
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Only when _CellSize is still Nothing is the ReportStyle.Font default fetched and its
            ' Width set to 3; every later read hands back that same stored object.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 3
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.LockerNumber
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
