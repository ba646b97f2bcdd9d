' Gives a left-aligned start date column, 2 wide, bound to StartDate and formatted with the shared
' date expression. It matches the birth date column in everything except the field and the
' caption.
Imports Pr = Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report

Namespace Bayan.Business.Reports

    Public Class EmployeeStartDateRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property GetCellSize() As Reports.CellSize
            Get
                ' The first read creates and widens the default size; every later read returns the
                ' same object.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.EmployeeReportA4Portrait)
                    _CellSize.Width = 2
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As Reports.HeaderCaption
            Get
                Return Reports.HeaderCaption.StartDate
            End Get
        End Property

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.StartDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' Overrides the base None so that it pairs with the date FormatString below.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString() As String
            Get
                ' Built on each read; passes Nothing for the precision argument that the salary
                ' column fills with CurrencyDecimals.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat, Nothing)
            End Get
        End Property

    End Class

End Namespace
