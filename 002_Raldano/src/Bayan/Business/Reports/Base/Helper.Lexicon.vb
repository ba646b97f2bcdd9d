' Bayan copy of the lexicon step of the Daltedex report file Daltedex/Business/Reports/Functions.vb (the sibling line's
' report helpers), in the Bayan types; here a member of the Helper module, which the report processing calls unqualified.
Namespace Bayan.Business.Reports
Partial Public Module Helper


    ''' <summary>
    ''' Lexicon is late bound, so any object with a GetLexiconText member will work. A missing
    ''' member fails only at run time.
    ''' </summary>
    Public Sub ApplyLexicon(ByRef Rep As Stimulsoft.Report.StiReport, ByRef Lexicon As Object)
        Dim t1 = Now
        Dim comp As Object
        Dim leftSpaces As Integer, count As Integer
        For Each comp In Rep.GetComponents()
            Select Case comp.GetType.Name
                Case "StiText"
                    ' Empty texts are skipped, so the lexicon is never asked to translate "".
                    If comp.Text.ToString = "" Then Continue For
                    ' Plain label text with no "{" expression and no "|BOTCodeName" marker is
                    ' translated as a whole.
                    If Not comp.Text.ToString.Contains("{") And Not comp.Text.ToString.Contains("|BOTCodeName") Then
                        comp.Text.Value = Lexicon.GetLexiconText(CType(comp, Stimulsoft.Report.Components.StiText).Text)
                    ElseIf comp.Text.ToString.Contains("|BOTCodeName") And Not comp.Text.ToString.Contains("{") Then
                        ' Marker text with no expression keeps only the part before the first "|".
                        ' The lexicon is not used here.
                        comp.Text.Value = comp.Text.ToString.Split("|")(0)
                    Else
                        ' Text holding an expression has only the literal prefix before the first
                        ' "{" translated. The rest is kept as it is.
                        leftSpaces = comp.Text.ToString.IndexOf("{")
                        ' Spaces are counted across the whole prefix, not just at its start. For "
                        ' Total {Sum}", the prefix is "  Total " and count is 3. When the text
                        ' starts with "{", the prefix is empty and count is 0.
                        count = comp.Text.ToString.Substring(0, leftSpaces).Count(Function(x) x = " ")
                        ' The result is count spaces, then the translated prefix, then the
                        ' original text from "{" onward. In the example this gives three spaces,
                        ' the lexicon text for "  Total ", and then "{Sum}".
                        comp.Text.Value = (New String(" ", count) + Lexicon.GetLexiconText(comp.Text.ToString.Substring(0, leftSpaces))) & comp.Text.ToString.Substring(leftSpaces)
                    End If
            End Select
        Next
        Dim t2 = Now
        Dim s As TimeSpan = t2.Subtract(t1)
        Dim msin As Double = s.TotalMilliseconds
    End Sub
End Module
End Namespace
