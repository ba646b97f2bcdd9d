' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeLockerCombinationRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell bound to FieldName.LockerCombination under the LockerCombination caption,
''' left aligned, with no format string or summary overrides.
''' </summary>
Public Class EmployeeLockerCombinationRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.LockerCombination
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Lazy: the first read builds the ReportStyle.Font default size and sets Width to 4;
            ' after that the stored _CellSize is returned as is, so the width is applied once per
            ' stored size.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 4
            End If
            Return _CellSize
        End Get
    End Property


    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.LockerCombination
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
