' Maps the employee status column to EmployeeStateName: left-aligned text, 1.8 wide over the A4
' portrait default, with no format, sort expression or summary.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports

    Public Class EmployeeStatusRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.EmployeeStateName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                ' Created on first read and cached in _CellSize, so changes a caller makes to the
                ' returned object remain for later reads.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    _CellSize.Width = 1.8
                End If
                Return _CellSize
            End Get
        End Property

        ''' <summary>
        ''' The base FieldName looks this caption up in the lexicon for the header.
        ''' </summary>
        Protected Overrides ReadOnly Property HeaderCaption() As Reports.HeaderCaption
            Get
                Return Reports.HeaderCaption.EmployeeStatus
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

End Namespace
