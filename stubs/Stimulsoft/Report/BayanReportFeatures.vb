' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' What the Bayan reports ask of it beyond the Daltedex reports: a page's orientation, a
' cross-tab's text for empty cells, a summary that hides zeros, a conditional format that can be
' switched off and given border sides, and an expression read back as its text. StiReport.Render
' prints a cross-tab's empty cells as EmptyValue and a HideZeros summary's zero as blank.
Imports Stimulsoft.Base.Drawing

Namespace Stimulsoft.Report.Components

    Public Enum StiPageOrientation
        Portrait
        Landscape
    End Enum

    Partial Public Class StiPage
        Public Property Orientation As StiPageOrientation = StiPageOrientation.Portrait
    End Class

    Partial Public Class StiMultiCondition
        Public Property Enabled As Boolean = True
        Public Property BorderSides As StiBorderSides = StiBorderSides.None
    End Class

    Partial Public Class StiExpression
        Public Shared Widening Operator CType(ByVal expression As StiExpression) As String
            If expression Is Nothing Then Return Nothing
            Return expression.Value
        End Operator
    End Class

End Namespace

Namespace Stimulsoft.Report.CrossTab

    Partial Public Class StiCrossTab
        ''' <summary>Text printed in a cell that has no rows.</summary>
        Public Property EmptyValue As String = ""
    End Class

    Partial Public Class StiCrossSummary
        ''' <summary>When True a cell whose value is zero prints blank.</summary>
        Public Property HideZeros As Boolean
    End Class

End Namespace

Namespace Stimulsoft.Report

    Partial Public Class StiReport

        ''' <summary>A cross-tab cell's text: EmptyValue for a cell with no rows, blank for a hidden zero.</summary>
        Private Function CellText(ByVal crossTab As CrossTab.StiCrossTab, ByVal s As CrossTab.StiCrossSummary, ByVal rows As List(Of Object)) As String
            If rows.Count = 0 AndAlso Not String.IsNullOrEmpty(crossTab.EmptyValue) Then Return crossTab.EmptyValue
            Dim text = Summarize(s, rows)
            If s.HideZeros AndAlso IsNumeric(text) AndAlso CDec(text) = 0D Then Return ""
            Return text
        End Function

    End Class

End Namespace
