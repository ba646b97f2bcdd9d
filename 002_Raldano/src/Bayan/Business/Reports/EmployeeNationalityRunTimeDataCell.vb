' Maps the nationality column to NationalityName, aligned left, 2.5 wide over the A4 portrait
' employee default, and with no formatting, sorting or summaries.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports

    Public Class EmployeeNationalityRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.NationalityName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                ' The size object is created and widened once, then the same instance is returned
                ' on every later read.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    _CellSize.Width = 2.5
                End If
                Return _CellSize
            End Get
        End Property

        ''' <summary>
        ''' Its name is the lexicon key that the base FieldName turns into header text.
        ''' </summary>
        Protected Overrides ReadOnly Property HeaderCaption() As Reports.HeaderCaption
            Get
                Return Reports.HeaderCaption.Nationality
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

End Namespace
