' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' The components a report is made of: pages, bands, panels, texts, check boxes, images, lines.
' A container keeps its children; every component knows its parent. Expressions keep their text
' ("{Source.Field}"); StiReport.Render evaluates them against the registered data.
Imports System.Collections.ObjectModel
Imports Stimulsoft.Base.Drawing
Imports Stimulsoft.Report.Components.TextFormats

Namespace Stimulsoft.Report

    ''' <summary>Kind of component a report cell is printed with.</summary>
    Public Enum StiComponentId
        StiText
        StiCheckBox
        StiImage
        StiSubReport
        StiPanel
    End Enum

End Namespace

Namespace Stimulsoft.Report.Components

    ''' <summary>
    ''' The summary a group or total text prints. The numbers are the engine's, which the reports also give
    ''' as numbers (13 is Sum: the sum of the values); None and Visibility, which the engine's list doesn't
    ''' number, come after its last (14, SumTime).
    ''' </summary>
    Public Enum StiGroupSummaryType
        Avg = 0
        Count = 3
        Max = 7
        Min = 10
        Sum = 13
        None = 15
        Visibility = 16
    End Enum

    Public Enum StiDockStyle
        None
        Left
        Right
        Top
        Bottom
        Fill
    End Enum

    Public Enum StiCheckStyle
        None
        Check
        Cross
    End Enum

    ''' <summary>An expression of a component: literal text with "{...}" parts evaluated at render.</summary>
    Partial Public Class StiExpression
        Public Sub New()
            Me.New("")
        End Sub
        Public Sub New(ByVal value As String)
            Me.Value = value
        End Sub
        Public Property Value As String
        Public Overrides Function ToString() As String
            Return If(Value, "")
        End Function
        Public Shared Widening Operator CType(ByVal value As String) As StiExpression
            Return New StiExpression(value)
        End Operator
    End Class

    ''' <summary>Condition a group header groups its rows by, e.g. "{Source.Field}".</summary>
    Partial Public Class StiGroupConditionExpression
        Inherits StiExpression
        Public Sub New()
        End Sub
        Public Sub New(ByVal value As String)
            MyBase.New(value)
        End Sub
    End Class

    ''' <summary>One filter of a condition, kept as its expression.</summary>
    Partial Public Class StiFilter
        Public Sub New()
        End Sub
        Public Sub New(ByVal expression As String)
            Me.Expression = expression
        End Sub
        Public Property Expression As String
    End Class

    Partial Public Class StiFiltersCollection
        Inherits Collection(Of StiFilter)
    End Class

    ''' <summary>A conditional format of a component: filters and the style applied when they hold.</summary>
    Partial Public Class StiMultiCondition
        Public Property Filters As New StiFiltersCollection
        Public Property Style As String
    End Class

    Partial Public Class StiConditionsCollection
        Inherits Collection(Of Object)
    End Class

    ''' <summary>Children of a container; each added component gets the container as its parent.</summary>
    Partial Public Class StiComponentsCollection
        Inherits Collection(Of StiComponent)

        Private ReadOnly _owner As StiContainer

        Public Sub New()
        End Sub

        Public Sub New(ByVal owner As StiContainer)
            _owner = owner
        End Sub

        ''' <summary>The first component of this collection (not nested) with the given name, else Nothing.</summary>
        Default Public Overloads ReadOnly Property Item(ByVal name As String) As StiComponent
            Get
                For Each c In Me
                    If String.Equals(c.Name, name, StringComparison.Ordinal) Then Return c
                Next
                Return Nothing
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As StiComponent)
            If _owner IsNot Nothing AndAlso item IsNot Nothing Then item.Parent = _owner
            MyBase.InsertItem(index, item)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As StiComponent)
            If _owner IsNot Nothing AndAlso item IsNot Nothing Then item.Parent = _owner
            MyBase.SetItem(index, item)
        End Sub
    End Class

    ''' <summary>Base of every component: name, place and size, style, border and fill.</summary>
    Partial Public Class StiComponent
        Public Sub New()
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            ClientRectangle = rect
        End Sub
        Public Property Name As String = ""
        Public Property Left As Double
        Public Property Top As Double
        Public Property Width As Double
        Public Property Height As Double
        Public Property ClientRectangle As RectangleD
            Get
                Return New RectangleD(Left, Top, Width, Height)
            End Get
            Set(value As RectangleD)
                Left = value.X
                Top = value.Y
                Width = value.Width
                Height = value.Height
            End Set
        End Property
        Public Property Enabled As Boolean = True
        Public Property ComponentStyle As String = ""
        Public Property DockStyle As StiDockStyle = StiDockStyle.None
        Public Property Border As New StiBorder
        Public Property Brush As StiBrush = New StiEmptyBrush
        Public Property Conditions As New StiConditionsCollection
        Public Property Parent As StiContainer

        ''' <summary>The page this component lies on (Nothing while it is not placed on one).</summary>
        Public ReadOnly Property Page As StiPage
            Get
                Dim c As StiComponent = Me
                While c IsNot Nothing AndAlso TypeOf c IsNot StiPage
                    c = c.Parent
                End While
                Return CType(c, StiPage)
            End Get
        End Property
    End Class

    ''' <summary>A component that holds others.</summary>
    Partial Public Class StiContainer
        Inherits StiComponent
        Public Sub New()
            Components = New StiComponentsCollection(Me)
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            MyBase.New(rect)
            Components = New StiComponentsCollection(Me)
        End Sub
        Public ReadOnly Property Components As StiComponentsCollection

        ''' <summary>All components inside this one, nested ones included, in document order.</summary>
        Public Function GetComponentsList() As List(Of StiComponent)
            Dim list As New List(Of StiComponent)
            For Each c In Components
                list.Add(c)
                Dim inner = TryCast(c, StiContainer)
                If inner IsNot Nothing Then list.AddRange(inner.GetComponentsList())
            Next
            Return list
        End Function

        ''' <summary>All components inside this one, as a collection that finds them by name.</summary>
        Public Function GetComponents() As StiComponentsCollection
            Dim all As New StiComponentsCollection()
            For Each c In GetComponentsList()
                all.Add(c)
            Next
            Return all
        End Function
    End Class

    Partial Public Class StiPage
        Inherits StiContainer
        Public Property PaperSize As System.Drawing.Printing.PaperKind = System.Drawing.Printing.PaperKind.A4
    End Class

    Partial Public Class StiPanel
        Inherits StiContainer
        Public Sub New()
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            MyBase.New(rect)
        End Sub
    End Class

    Partial Public MustInherit Class StiBand
        Inherits StiContainer
        Public Property PrintOnAllPages As Boolean
    End Class

    Partial Public MustInherit Class StiDynamicBand
        Inherits StiBand
        Public Property NewPageBefore As Boolean
        Public Property NewPageAfter As Boolean
    End Class

    ''' <summary>Prints its components once for each row of its data source, in Sort order.</summary>
    Partial Public Class StiDataBand
        Inherits StiDynamicBand
        Public Property DataSourceName As String = ""
        Public Property DataRelationName As String = ""
        Public Property MasterComponent As StiComponent
        ''' <summary>Pairs of direction ("ASC"/"DESC") and column name.</summary>
        Public Property Sort As String() = New String() {}
        Public Property Filters As New StiFiltersCollection
    End Class

    Partial Public Class StiHeaderBand
        Inherits StiDynamicBand
    End Class

    Partial Public Class StiFooterBand
        Inherits StiDynamicBand
    End Class

    ''' <summary>Starts a new group each time its condition's value changes.</summary>
    Partial Public Class StiGroupHeaderBand
        Inherits StiDynamicBand
        Public Property Condition As StiGroupConditionExpression = New StiGroupConditionExpression()
    End Class

    Partial Public Class StiGroupFooterBand
        Inherits StiDynamicBand
    End Class

    ''' <summary>A component whose content is a text expression.</summary>
    Partial Public Class StiSimpleText
        Inherits StiComponent
        Public Sub New()
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            MyBase.New(rect)
        End Sub
        Public Property Text As StiExpression = New StiExpression()
    End Class

    Partial Public Class StiText
        Inherits StiSimpleText
        Public Sub New()
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            MyBase.New(rect)
        End Sub
        Public Property HorAlignment As StiTextHorAlignment = StiTextHorAlignment.Left
        Public Property VertAlignment As StiVertAlignment = StiVertAlignment.Top
        Public Property TextFormat As StiFormatService = New StiGeneralFormatService()
        Public Property TextBrush As StiBrush = New StiSolidBrush(System.Drawing.Color.Black)
        Public Property Angle As Single
    End Class

    Partial Public Class StiCheckBox
        Inherits StiComponent
        Public Sub New()
        End Sub
        Public Sub New(ByVal rect As RectangleD)
            MyBase.New(rect)
        End Sub
        Public Property Checked As StiExpression = New StiExpression()
        Public Property CheckStyleForTrue As StiCheckStyle = StiCheckStyle.Check
        Public Property CheckStyleForFalse As StiCheckStyle = StiCheckStyle.None
    End Class

    Partial Public Class StiImage
        Inherits StiComponent
        Public Property ImageBytes As Byte()
    End Class

    Partial Public Class StiSubReport
        Inherits StiComponent
    End Class

    Partial Public Class StiHorizontalLinePrimitive
        Inherits StiComponent
        ''' <summary>The line's colour.</summary>
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Black
    End Class

    Partial Public Class StiVerticalLinePrimitive
        Inherits StiComponent
        ''' <summary>The line's colour.</summary>
        Public Property Color As System.Drawing.Color = System.Drawing.Color.Black
    End Class

End Namespace

Namespace Stimulsoft.Report.Components.TextFormats

    ''' <summary>How a text's value is formatted: as it is, or with a .NET format string.</summary>
    Partial Public MustInherit Class StiFormatService
        Public Overridable Function Format(ByVal value As Object) As String
            If value Is Nothing Then Return ""
            Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Partial Public Class StiGeneralFormatService
        Inherits StiFormatService
    End Class

    Partial Public Class StiCustomFormatService
        Inherits StiFormatService
        Public Sub New()
        End Sub
        Public Sub New(ByVal stringFormat As String)
            Me.StringFormat = stringFormat
        End Sub
        Public Property StringFormat As String
        Public Overrides Function Format(ByVal value As Object) As String
            ' "D" formats whole numbers; a sum the cross-tab makes reaches it as a Decimal.
            If TypeOf value Is Decimal AndAlso If(StringFormat, "").StartsWith("D", StringComparison.OrdinalIgnoreCase) Then value = Decimal.ToInt64(Decimal.Truncate(CDec(value)))
            Dim f = TryCast(value, IFormattable)
            If f Is Nothing OrElse String.IsNullOrEmpty(StringFormat) Then Return MyBase.Format(value)
            Return f.ToString(StringFormat, Globalization.CultureInfo.InvariantCulture)
        End Function
    End Class

    Partial Public Class StiNumberFormatService
        Inherits StiCustomFormatService
        Public Sub New()
            MyBase.New("N2")
        End Sub
    End Class

End Namespace
