' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeTKNumberRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Stimulsoft.Report.Components

Namespace Bayan.Business.Reports
''' <summary>
''' Report column cell for FieldName.TKNumber under the TKNumber caption, left aligned; although it
''' imports Stimulsoft.Report.Components, it overrides no summary members.
''' </summary>
Public Class EmployeeTKNumberRunTimeDataCell
    Inherits RunTimeDataCell

    Public Overrides ReadOnly Property FieldValue As ReportProcessingMethod.FieldName
        Get
            Return ReportProcessingMethod.FieldName.TKNumber
        End Get
    End Property

    Public Overrides ReadOnly Property GetCellSize As CellSize
        Get
            ' Lazy: when _CellSize is Nothing, the ReportStyle.Font default is fetched and its
            ' Width set to 2.2; later reads return that same stored size.
            If _CellSize Is Nothing Then
                _CellSize = CellSize.GetDefualt(Raldano.Bayan.Reports.ReportStyle.Font)
                _CellSize.Width = 2.2
            End If
            Return _CellSize
        End Get
    End Property

    Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
        Get
            Return HeaderCaption.TKNumber
        End Get
    End Property


    Public Overrides ReadOnly Property HorAlignment As Stimulsoft.Base.Drawing.StiTextHorAlignment
        Get
            Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
        End Get
    End Property

End Class
End Namespace
