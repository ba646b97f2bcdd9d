' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' Drawing types the Daltedex reports set on components: alignments, rectangles, brushes, borders.
Imports System.Drawing

Namespace Stimulsoft.Base.Drawing

    Public Enum StiTextHorAlignment
        Left
        Center
        Right
        Width
    End Enum

    Public Enum StiVertAlignment
        Top
        Center
        Bottom
    End Enum

    <Flags()>
    Public Enum StiBorderSides
        None = 0
        Top = 1
        Left = 2
        Right = 4
        Bottom = 8
        All = 15
    End Enum

    Public Enum StiPenStyle
        Solid
        Dash
        DashDot
        DashDotDot
        Dot
        [Double]
        None
    End Enum

    ''' <summary>A rectangle in report units (centimetres): position and size.</summary>
    Partial Public Structure RectangleD
        Public Sub New(ByVal x As Double, ByVal y As Double, ByVal width As Double, ByVal height As Double)
            Me.X = x
            Me.Y = y
            Me.Width = width
            Me.Height = height
        End Sub
        Public Property X As Double
        Public Property Y As Double
        Public Property Width As Double
        Public Property Height As Double
    End Structure

    ''' <summary>Fill of a component.</summary>
    Partial Public MustInherit Class StiBrush
        ''' <summary>The colour a brush paints with (transparent for an empty brush).</summary>
        Public Shared Function ToColor(ByVal brush As StiBrush) As Color
            Dim solid = TryCast(brush, StiSolidBrush)
            If solid Is Nothing Then Return Color.Transparent
            Return solid.Color
        End Function
    End Class

    Partial Public Class StiSolidBrush
        Inherits StiBrush
        Public Sub New()
            Me.New(Color.Transparent)
        End Sub
        Public Sub New(ByVal color As Color)
            Me.Color = color
        End Sub
        Public Property Color As Color
    End Class

    Partial Public Class StiEmptyBrush
        Inherits StiBrush
    End Class

    ''' <summary>Border of a component: which sides, colour, width and pen.</summary>
    Partial Public Class StiBorder
        Public Sub New()
            Me.New(StiBorderSides.None, Color.Black, 1, StiPenStyle.Solid)
        End Sub
        Public Sub New(ByVal side As StiBorderSides, ByVal color As Color, ByVal size As Double, ByVal style As StiPenStyle)
            Me.Side = side
            Me.Color = color
            Me.Size = size
            Me.Style = style
        End Sub
        ''' <summary>With a drop shadow of the given size and brush.</summary>
        Public Sub New(ByVal side As StiBorderSides, ByVal color As Color, ByVal size As Double, ByVal style As StiPenStyle, ByVal dropShadow As Boolean, ByVal shadowSize As Double, ByVal shadowBrush As StiBrush)
            Me.New(side, color, size, style)
            Me.DropShadow = dropShadow
            Me.ShadowSize = shadowSize
            Me.ShadowBrush = shadowBrush
        End Sub
        Public Property DropShadow As Boolean
        Public Property ShadowSize As Double
        Public Property ShadowBrush As StiBrush
        Public Property Side As StiBorderSides
        Public Property Color As Color
        Public Property Size As Double
        Public Property Style As StiPenStyle
    End Class

End Namespace
