' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeGOSIMemberRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' GOSI membership column, shown as a check-box component and left-aligned at width 1.5. No
    ''' format or summary setting is overridden.
    ''' </summary>
    Public Class EmployeeGOSIMemberRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.GOSIMember
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' The 1.5 width is the narrowest in this group. It is applied once, when the size
                ' is first cached from the FoxTime style.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 1.5
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.GOSIMember
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        ''' <summary>
        ''' StiCheckBox makes the report build a check-box component for this field instead of the
        ''' base's component kind.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentID() As Stimulsoft.Report.StiComponentId
            Get
                Return Stimulsoft.Report.StiComponentId.StiCheckBox
            End Get
        End Property
    End Class
End Namespace
