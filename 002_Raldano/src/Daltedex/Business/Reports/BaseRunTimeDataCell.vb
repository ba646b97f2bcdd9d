Imports System
Imports Pr = Raldano.Daltedex.Business.PR
Imports Raldano.Daltedex.Reports
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components

Namespace Daltedex.Business.Reports

    ''' <summary>
    ''' This is the basic class for the cell in the data area
    ''' </summary>
    Public MustInherit Class BaseRunTimeDataCell

        ''' <summary>
        ''' Shared by every cell, not per instance. The salary cell reads it each time its format
        ''' string is built, so set it before a report is laid out. It stays 0 until something
        ''' assigns it.
        ''' </summary>
        Public Shared CurrencyDecimals As Integer

        ''' <summary>
        ''' Filled lazily through ValidSummaryTypeList. Read it through that property, not directly,
        ''' or it may still be empty.
        ''' </summary>
        Protected _ValidSummaryTypeList As New List(Of StiGroupSummaryType)

        Public Overridable Sub SetValidSummaryTypeList()
            ' do nothing
        End Sub

        Public ReadOnly Property ValidSummaryTypeList() As List(Of StiGroupSummaryType)
            Get
                ' Fills the list only while it is empty, so an override that appends does not add
                ' duplicates on later reads. An override that adds nothing is called again on
                ' every read.
                If _ValidSummaryTypeList.Count = 0 Then
                    Me.SetValidSummaryTypeList()
                End If
                Return _ValidSummaryTypeList
            End Get
        End Property

        Public Property Selected As Boolean

        Public Property SummaryType As Nullable(Of StiGroupSummaryType)

        Public MustOverride ReadOnly Property FieldName As String

        ''' <summary>
        ''' Default is no group totals. Cells that return True also fill the valid summary list.
        ''' </summary>
        Public Overridable ReadOnly Property HaveSummary() As Boolean
            Get
                Return False
            End Get
        End Property

    End Class

    ''' <summary>
    ''' Adds layout, binding, sorting and formatting to the base cell. Each concrete column supplies
    ''' a caption, width, field and alignment.
    ''' </summary>
    Public MustInherit Class RunTimeDataCell
        Inherits BaseRunTimeDataCell

        Protected _RunTimeHeaderCaption As String
        Protected _CellSize As CellSize

        Protected MustOverride ReadOnly Property HeaderCaption() As HeaderCaption

        ''' <summary>
        ''' return the cell size
        ''' </summary>
        Public MustOverride ReadOnly Property GetCellSize() As CellSize

        ''' <summary>
        ''' Gets text field that bind the name of the field On dtProcessingData data table
        ''' </summary>
        Public MustOverride ReadOnly Property FieldValue() As ReportProcessingMethod.FieldName

        ''' <summary>
        ''' Return the Alignement of the cell must be one of the enum of Stimulsoft.Base.Drawing.StiTextHorAlignment
        ''' enum value (Left = StiTextHorAlignment.Left / Center = StiTextHorAlignment.Center /  Leigt = StiTextHorAlignment.Right)
        ''' </summary>
        Public MustOverride ReadOnly Property HorAlignment() As Stimulsoft.Base.Drawing.StiTextHorAlignment

        ''' <summary>
        ''' The localized text for the caption enum name. For example, HeaderCaption.Number looks up
        ''' "Number".
        ''' </summary>
        Public Overrides ReadOnly Property FieldName() As String
            Get
                Return Lexicon.GetLexicon(Me.HeaderCaption.ToString())
            End Get
        End Property

        Public ReadOnly Property RunTimeHeaderCaption() As String
            Get
                Return _RunTimeHeaderCaption
            End Get
        End Property

        ''' <summary>
        ''' Gets the sorting expression the should added in dtProcessingData data table
        ''' </summary>
        Public Overridable Function GetSortOrder(ByVal SortOrder As ReportSortingOption) As String
            ' Nothing means this column adds no sort expression.
            Return Nothing
        End Function

        Public Overridable ReadOnly Property FormatCellType() As ReportProcessingMethod.FormatCellTypeEnum
            Get
                Return ReportProcessingMethod.FormatCellTypeEnum.None
            End Get
        End Property

        Public Overridable ReadOnly Property FormatString() As String
            Get
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Every column is a text component unless an override says otherwise.
        ''' </summary>
        Public Overridable ReadOnly Property ComponentID() As Stimulsoft.Report.StiComponentId
            Get
                Return StiComponentId.StiText
            End Get
        End Property
    End Class

End Namespace
