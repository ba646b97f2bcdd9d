Imports Raldano.Daltedex.Reports
Imports Stimulsoft.Report
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports

#Region " Home "
    ''' <summary>
    ''' Report column for the home mobile number. It binds FieldName.MobileNumber with the
    ''' MobileNumber caption, exactly as EmployeeMobileNumberRunTimeDataCell does. Both columns
    ''' therefore show the same value under the same header, but their width and alignment are set
    ''' separately, so a change to one does not carry over to the other.
    ''' </summary>
    Public Class EmployeeHomeMobileNumberRunTimeDataCell : Inherits RunTimeDataCell

        ''' <summary>
        ''' Declares one report column per employee attribute. Each column is a subclass of
        ''' RunTimeDataCell that answers the base class through overridden read-only properties:
        ''' which ReportProcessingMethod field feeds the cell, which HeaderCaption labels it, how
        ''' wide it is and how its text is aligned. The date columns also return FixedOnValue and
        ''' take their FormatString from the shared Helper date expression, and the life insurance
        ''' coverage column returns FixedOnValue without a format string. The first GetCellSize read
        ''' builds the width from the COMPONENT_CELL style default and caches it in the inherited
        ''' _CellSize field. Two insurance columns switch to a sub-report component id, and the
        ''' SCPoints column alone supplies summary types through HaveSummary and
        ''' SetValidSummaryTypeList.
        ''' </summary>
        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' This field choice alone decides the cell's data. To give this column a value
                ' distinct from the plain mobile number column, this enum member is what has to
                ' change. The caption returned below would need its own change, since nothing ties
                ' the two together.
                Return ReportProcessingMethod.FieldName.MobileNumber
            End Get
        End Property

        ''' <summary>
        ''' Read-only but not pure. The first read builds the size and stores it in _CellSize, and
        ''' every later read returns that same object. A caller that changes the returned size
        ''' changes it for all later reads on this instance.
        ''' </summary>
        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' The Nothing test is the only guard around the setup, so the 2.8 width is applied
                ' once per instance. If _CellSize is ever set back to Nothing, the next read
                ' rebuilds it from the style default and applies 2.8 again, discarding any width a
                ' caller had set on the old object.
                If _CellSize Is Nothing Then
                    ' Width is assigned only after this call, because _CellSize is still Nothing
                    ' before it. Everything other than the width comes from the COMPONENT_CELL
                    ' style default.
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The D suffix makes 2.8 a Decimal literal. The same 2.8 appears in the mobile
                    ' number, work permit name and policy number columns, each as its own literal,
                    ' so a shared change has to be made in every class.
                    _CellSize.Width = 2.8D
                End If

                Return _CellSize
            End Get
        End Property

        ''' <summary>
        ''' This property is Protected, so only RunTimeDataCell or a subclass can read it, never an
        ''' outside caller. Nothing compares this caption to FieldValue, so a mismatched pair
        ''' compiles and runs with the wrong header.
        ''' </summary>
        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.MobileNumber
            End Get
        End Property

        ''' <summary>
        ''' A Stimulsoft alignment value is returned directly, so switching this column to Right or
        ''' Center is a one-line change that leaves the 2.8 width untouched.
        ''' </summary>
        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Email column. At 5.3 it is the widest column in this file, left-aligned like the other text
    ''' columns.
    ''' </summary>
    Public Class EmployeeEmailRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' Email has no FormatCellType or FormatString override, so the value is shown with
                ' whatever formatting RunTimeDataCell supplies by default.
                Return ReportProcessingMethod.FieldName.Email
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                ' This is the same lazy pattern as the other columns: the first read fetches the
                ' COMPONENT_CELL default, and the width is overwritten only on that first read.
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' At 5.3, this column is about 1.89 times as wide as the 2.8 mobile number
                    ' column. Across the four columns in the Home region the widths add to 2.8 +
                    ' 5.3 + 3 + 4 = 15.1.
                    _CellSize.Width = 5.3D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                ' Caption and field share the member name Email here. In the blood type and work
                ' permit columns, by contrast, the field and caption names differ.
                Return Business.Reports.HeaderCaption.Email
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' National number column. Its width is written as the Integer literal 3, which is widened on
    ''' assignment and equals 3.0.
    ''' </summary>
    Public Class EmployeeNationalNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' NationalNumber carries no format override, so unlike CorporateStartDate below it
                ' does not use the date expression.
                Return ReportProcessingMethod.FieldName.NationalNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' An Integer literal can only hold a whole width. A fractional width here
                    ' would need a literal such as 3.2D, like the Decimal literals most other
                    ' columns use.
                    _CellSize.Width = 3
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.NationalNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Corporate start date column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeeCorporateStartDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' CorporateStartDate is the only date column in the Home region, and its two
                ' format overrides follow this property.
                Return ReportProcessingMethod.FieldName.CorporateStartDate
            End Get
        End Property

        ''' <summary>
        ''' FixedOnValue is also returned by every expiry and issue date column here and by the life
        ''' insurance coverage column.
        ''' </summary>
        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        ''' <summary>
        ''' The format expression comes from Helper.StringFormatEnum.DateFormat, the same one the
        ''' issue and expiry date columns use. Changing that helper entry changes all of these
        ''' columns together.
        ''' </summary>
        Public Overrides ReadOnly Property FormatString As String
            Get
                ' The getter calls Helper on every read instead of caching the result the way
                ' GetCellSize does. Each access therefore gets whatever Helper returns for
                ' DateFormat at that moment.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' Width 4 gives this date about 2.7 times the room of the 1.5-wide date
                    ' columns in the document regions (4 / 1.5 ≈ 2.67), though all of them use the
                    ' same format expression.
                    _CellSize.Width = 4
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.CorporateStartDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class
#End Region

#Region " PassPort "

    ''' <summary>
    ''' Passport number column. This and the other document columns default to width 1.5, so four
    ''' passport columns side by side take 4 × 1.5 = 6.
    ''' </summary>
    Public Class EmployeePassPortNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' None of the number columns in the document regions carries a format override.
                ' Each of their expiry or issue date partners returns FixedOnValue and the date
                ' expression.
                Return ReportProcessingMethod.FieldName.PassPortNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The literal 1.5 is written separately in thirteen classes here: every column
                    ' in the PassPort, WorkPermit, Residency Permit, ID and Family Book regions,
                    ' plus MIClass. Widening the whole group means editing each literal.
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.PassPortNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passport expiry date column, width 1.5.
    ''' </summary>
    Public Class EmployeePassPortExpDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' The expiry date binds PassPortExpDate. The format pair below is what sets it
                ' apart from the passport number column, which has no format overrides.
                Return ReportProcessingMethod.FieldName.PassPortExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' This value is paired with the FormatString override that follows. The coverage
                ' column shows the other case: FixedOnValue with no FormatString override, which
                ' leaves FormatString to RunTimeDataCell.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                ' This is the same helper call as every date column here, so passport dates use
                ' the corporate start date's format despite the narrower 1.5 width.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.PassPortExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passport place-of-issue column, width 1.5.
    ''' </summary>
    Public Class EmployeePassPortIssuePlaceRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' Unlike the neighbouring date columns, this class overrides neither
                ' FormatCellType nor FormatString, so both come from RunTimeDataCell.
                Return ReportProcessingMethod.FieldName.PassPortIssuePlace
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' With the number, expiry and issue date columns, the passport group spans 6,
                    ' just over the 5.3 of the single email column.
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.PassPortIssuePlace
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Passport issue date column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeePassPortIssueDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' The issue date formats identically to PassPortExpDate, so only the caption tells
                ' the two apart in the report header.
                Return ReportProcessingMethod.FieldName.PassPortIssueDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' This is the same FixedOnValue as the expiry column. The two date columns in this
                ' region stay in step only if both classes are edited.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.PassPortIssueDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region " WorkPermit "

    ''' <summary>
    ''' Work permit number column, width 1.5.
    ''' </summary>
    Public Class EmployeeWorkPermitNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' This is the work permit number. The permit name is bound separately by
                ' EmployeeWorkPermitRunTimeDataCell in its own region, at 2.8 instead of 1.5.
                Return ReportProcessingMethod.FieldName.WorkPermitNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.WorkPermitNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Work permit expiry date column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeeWorkPermitExpDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' This is the expiry date of the work permit. This region holds a number column
                ' and an expiry column, laid out at 1.5 + 1.5 = 3.
                Return ReportProcessingMethod.FieldName.WorkPermitExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                ' This uses the same DateFormat entry as the passport dates, so expiry dates for
                ' every document share one format.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.WorkPermitExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region " Residency Permit "

    ''' <summary>
    ''' Residency permit number column, width 1.5.
    ''' </summary>
    Public Class EmployeeResidencyPermitNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' Like the other document numbers, this column leaves formatting to
                ' RunTimeDataCell. Only its expiry partner overrides FormatCellType and
                ' FormatString.
                Return ReportProcessingMethod.FieldName.ResidencyPermitNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.ResidencyPermitNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Residency permit expiry date column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeeResidencyPermitExpDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.ResidencyPermitExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' Each date column repeats these two overrides instead of inheriting them. A new
                ' date column must add both to get the shared date format.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.ResidencyPermitExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region " ID "

    ''' <summary>
    ''' ID number column, width 1.5.
    ''' </summary>
    Public Class EmployeeIDNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' The IDNumber field and caption have no format overrides and the same 1.5 width
                ' as the expiry partner below.
                Return ReportProcessingMethod.FieldName.IDNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.IDNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' ID expiry date column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeeIDExpDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' IDExpDate is handled like every other expiry date here: FixedOnValue plus the
                ' Helper DateFormat expression.
                Return ReportProcessingMethod.FieldName.IDExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                ' Helper.StringFormatEnum.DateFormat is the only format entry requested from
                ' Helper in this file. No column asks Helper for a numeric format.
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.IDExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region " Family Book "

    ''' <summary>
    ''' FamilyBookNumber column, width 1.5.
    ''' </summary>
    Public Class EmployeeFamilyBookNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' FamilyBookNumber follows the same shape as the other number columns: field, 1.5
                ' width, caption, left alignment and nothing else.
                Return ReportProcessingMethod.FieldName.FamilyBookNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.FamilyBookNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' FamilyBookExpDate column, shown with the shared date format.
    ''' </summary>
    Public Class EmployeeFamilyBookExpDateRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' FamilyBookExpDate is the last of the seven date columns here, all of which share
                ' FixedOnValue and the DateFormat expression.
                Return ReportProcessingMethod.FieldName.FamilyBookExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property FormatString As String
            Get
                Return Helper.GetStringFormatExpression(Helper.StringFormatEnum.DateFormat)
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The Family Book region totals 1.5 + 1.5 = 3, the same as the National number
                    ' column alone.
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.FamilyBookExpDate
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region "WorkPermit Job "

    ''' <summary>
    ''' Binds WorkPermitName, not WorkPermitNumber, so this column shows the permit's name under the
    ''' WorkPermit caption. Its width of 2.8 matches the mobile number columns.
    ''' </summary>
    Public Class EmployeeWorkPermitRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' The 2.8 width gives the permit name nearly twice the room of the 1.5
                ' WorkPermitNumber column (2.8 / 1.5 ≈ 1.87).
                Return ReportProcessingMethod.FieldName.WorkPermitName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 2.8D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                ' Nothing enforces the pairing between this caption and the WorkPermitName field,
                ' so the header can be changed without touching the data binding.
                Return Business.Reports.HeaderCaption.WorkPermit
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

#Region " Medical Insurance Class "
    ''' <summary>
    ''' MIMember column, width 2.
    ''' </summary>
    Public Class EmployeeMIMemberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' MIMember keeps the default format handling. What sets this column apart is the
                ' ComponentID override further down.
                Return ReportProcessingMethod.FieldName.MIMember
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The Integer literal 2 is the only width of 2 in this file, and like the
                    ' National number column it is a whole number.
                    _CellSize.Width = 2
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.MIMember
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        ''' <summary>
        ''' Returns StiSubReport in place of the base class's component id, so this column is built
        ''' as a Stimulsoft sub-report component. Only this column and the LifeInsurance column
        ''' override ComponentID in this file.
        ''' </summary>
        Public Overrides ReadOnly Property ComponentID As StiComponentId
            Get
                ' Width, caption and alignment above are set the same way as for the text columns.
                ' The component id is the only difference, and it is a fixed enum value that does
                ' not depend on the field.
                Return StiComponentId.StiSubReport
            End Get
        End Property

    End Class

    ''' <summary>
    ''' MIClass column, width 1.5. The caption member is MIClass_, not MIClass.
    ''' </summary>
    Public Class EmployeeMIClassRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' The field member here is MIClass with no underscore, while the caption member
                ' below is MIClass_. The two enums are spelled independently.
                Return ReportProcessingMethod.FieldName.MIClass
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' At 1.5, this column is narrower than MIMember's 2 and LifeInsurance's 2.5,
                    ' the other columns in this region that use the same kind of setup.
                    _CellSize.Width = 1.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.MIClass_
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' LifeInsurance column, width 2.5. Like MIMember, it overrides ComponentID.
    ''' </summary>
    Public Class EmployeeLifeInsuranceRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' LifeInsurance has no format overrides, unlike LifeInsuranceCoverage, which
                ' returns FixedOnValue.
                Return ReportProcessingMethod.FieldName.LifeInsurance
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The width 2.5 sits between MIMember's 2 and the 2.8 policy number column,
                    ' and the same 2.5 is set on the Sponsor column.
                    _CellSize.Width = 2.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.LifeInsurance
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

        Public Overrides ReadOnly Property ComponentID As StiComponentId
            Get
                ' This is identical to the MIMember override, so a change to how these sub-report
                ' columns are identified must be made in both classes.
                Return StiComponentId.StiSubReport
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Column for FieldName.PolicyNumber with the PolicyNumber caption, width 2.8.
    ''' </summary>
    Public Class EmployeePoliceNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' Any reference to this type uses the class name as spelled, with Police, even
                ' though the bound field and caption are both PolicyNumber.
                Return ReportProcessingMethod.FieldName.PolicyNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' This is the same 2.8 literal as the mobile number and work permit name
                    ' columns.
                    _CellSize.Width = 2.8D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.PolicyNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' LifeInsuranceCoverage column, width 4.5.
    ''' </summary>
    Public Class EmployeeLifeInsuranceCoverageRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.LifeInsuranceCoverage
            End Get
        End Property

        Public Overrides ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                ' FixedOnValue comes here without a FormatString override. The coverage value is
                ' therefore formatted by the FormatString that RunTimeDataCell supplies, not by
                ' the DateFormat expression the date columns use.
                Return ReportProcessingMethod.FormatCellTypeEnum.FixedOnValue
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The width 4.5 matches SCPoints. Summed over the Medical Insurance Class
                    ' region: 2 + 1.5 + 2.5 + 2.8 + 4.5 = 13.3.
                    _CellSize.Width = 4.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.LifeInsuranceCoverage
            End Get
        End Property

        ''' <summary>
        ''' Right-aligned. Together with SCPoints, these are the only right-aligned columns in this
        ''' file; all others are left-aligned.
        ''' </summary>
        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
            End Get
        End Property

    End Class
#End Region

#Region " Others "

    ''' <summary>
    ''' Blood type column. It binds BloodTypeCode while the caption is BloodType, so the cell shows
    ''' whatever the code field holds.
    ''' </summary>
    Public Class EmployeeBloodTypeRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' To show something other than the code, this is the member to change. The caption
                ' below can stay as it is.
                Return ReportProcessingMethod.FieldName.BloodTypeCode
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The width 2.3 is shared only with the ticket class column.
                    _CellSize.Width = 2.3D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.BloodType
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' SCPoints column, width 4.5. It is the only column in this file that offers group totals.
    ''' </summary>
    Public Class EmployeeSCPointRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' SCPoints is the one field here with summary support, and its width and right
                ' alignment match the coverage column.
                Return ReportProcessingMethod.FieldName.SCPoints
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 4.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.SCPoints
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                ' Right alignment lines values up on their right edge in the 4.5-wide cell, the
                ' same choice as the coverage column.
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Right
            End Get
        End Property

        ''' <summary>
        ''' True marks this column as summarisable. The allowed kinds are the ones
        ''' SetValidSummaryTypeList adds.
        ''' </summary>
        Public Overrides ReadOnly Property HaveSummary As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Appends to _ValidSummaryTypeList without clearing it, so calling this twice on the same
        ''' list lists each kind twice. Only Sum, Avg, Max and Min are added; other
        ''' StiGroupSummaryType values, such as Count, are never offered for this column.
        ''' </summary>
        Public Overrides Sub SetValidSummaryTypeList()
            ' If _ValidSummaryTypeList is Nothing when this runs, the first Add throws
            ' NullReferenceException, so the list has to exist before the call. After one call on
            ' an empty list it holds four entries in the order Sum, Avg, Max, Min, and a second
            ' call makes it eight.
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Sum)
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Avg)
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Max)
            _ValidSummaryTypeList.Add(Stimulsoft.Report.Components.StiGroupSummaryType.Min)
        End Sub

    End Class


    ''' <summary>
    ''' Mobile number column. It binds the same field and caption as the home mobile number column,
    ''' with the same 2.8 width and left alignment.
    ''' </summary>
    Public Class EmployeeMobileNumberRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' This binds the same MobileNumber field as the home mobile column at the top of
                ' the file, so with both in one report the value appears twice.
                Return ReportProcessingMethod.FieldName.MobileNumber
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    _CellSize.Width = 2.8D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.MobileNumber
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Ticket class column, binding TicketClassName, width 2.3.
    ''' </summary>
    Public Class EmployeeTicketClassRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' TicketClassName is bound under the shorter TicketClass caption, the same
                ' field-versus-caption naming as the work permit column.
                Return ReportProcessingMethod.FieldName.TicketClassName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The width 2.3 matches the blood type column, and ticket class and sector
                    ' together span 2.3 + 4 = 6.3.
                    _CellSize.Width = 2.3D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.TicketClass
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Ticket sector column, binding TicketSectorName, width 4.
    ''' </summary>
    Public Class EmployeeTicketSectorRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                Return ReportProcessingMethod.FieldName.TicketSectorName
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The Integer literal 4 is the same whole-number width as the corporate start
                    ' date column.
                    _CellSize.Width = 4
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.TicketSector
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Sponsor column, width 2.5, left-aligned.
    ''' </summary>
    Public Class EmployeeSponsorRunTimeDataCell : Inherits RunTimeDataCell

        Public Overrides ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName
            Get
                ' Sponsor uses one member name for both field and caption, and like the other text
                ' columns it has no format overrides.
                Return ReportProcessingMethod.FieldName.Sponsor
            End Get
        End Property

        Public Overrides ReadOnly Property GetCellSize() As CellSize
            Get
                If _CellSize Is Nothing Then
                    _CellSize = CellSize.GetDefualt(ReportStyle.COMPONENT_CELL)
                    ' The width 2.5 matches LifeInsurance. The Others region adds up to 2.3 + 4.5
                    ' + 2.8 + 2.3 + 4 + 2.5 = 18.4.
                    _CellSize.Width = 2.5D
                End If

                Return _CellSize
            End Get
        End Property

        Protected Overrides ReadOnly Property HeaderCaption As HeaderCaption
            Get
                Return Business.Reports.HeaderCaption.Sponsor
            End Get
        End Property

        Public Overrides ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment
            Get
                ' Left is the alignment of every column in the Others region except SCPoints.
                Return Stimulsoft.Base.Drawing.StiTextHorAlignment.Left
            End Get
        End Property

    End Class

#End Region

End Namespace
