' Bayan copy of the Daltedex report file Daltedex/Business/Reports/EmployeeGOSIEnrollmentDateRunTimeDataCell.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' GOSI enrollment date column. It shows left-aligned values in the date format and is narrower
    ''' than the amount columns, at width 2.
    ''' </summary>
    Public Class EmployeeGOSIEnrollmentDateRunTimeDataCell
        Inherits RunTimeDataCell

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' Width 2 is set once, when the cached size is first built from the FoxTime style.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.FoxTime)
                    _CellSize.Width = 2
                End If
                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption() As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.GOSIEnrollmentDate
            End Get
        End Property

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.GOSIEnrollmentDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' FixedOnValue is paired with the date expression below, the same mode the
                ' currency columns pair with their currency expression.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        ''' <summary>
        ''' The second argument, which the currency columns fill with CurrencyDecimals, is Nothing
        ''' here because this is the date format.
        ''' </summary>
        Public Overrides ReadOnly Property FormatString() As String
            Get
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat, Nothing)
            End Get
        End Property
    End Class
End Namespace
