' Shared helpers that rework a Stimulsoft report in place before it is shown or printed: they swap
' static captions for lexicon text, recolour components to pure black or white, resize the first
' page to A3, and restyle borders. Two helpers set the thread's culture to a Hijri calendar and
' create one instance of each concrete subclass of a type by reflection. The class keeps no
' fields, so the methods share no state and may be called in any order. MakeBlackAndWhite relies
' on ConvertColor for every colour it changes. GetSubClasses relies on FindSubClasses to discover
' the types it creates.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Business.Reports.Classes.RepClass
Imports Raldano.Daltedex.Business.Reports.France.RepClass

Namespace Daltedex.Business.Reports
''' <summary>
''' Every member is Shared, so callers use the class without creating an instance.
''' </summary>
Public Class Functions

    ''' <summary>
    ''' Lexicon is late-bound, so any object with a GetLexiconText method is accepted; the call
    ''' resolves at run time. Each StiText is handled in one of three ways. Plain text is translated
    ''' whole. Text carrying the "|BOTCodeName" marker keeps only what precedes the first "|". Text
    ''' that contains a "{" expression has only its literal prefix translated, and the expression is
    ''' kept as written.
    ''' </summary>
    Public Shared Sub ApplyLexicon(ByRef Rep As Stimulsoft.Report.StiReport, ByRef Lexicon As Object)
        Dim t1 = Now
        Dim comp As Object
        Dim leftSpaces As Integer, count As Integer
        ' Rep.GetComponents() returns the report's components, and the Select Case matches on the
        ' exact runtime type name, so a class derived from StiText with another name is not
        ' touched.
        For Each comp In Rep.GetComponents()
            Select Case comp.GetType.Name
                Case "StiText"
                    ' Empty captions are skipped, so the lexicon is never asked to translate an
                    ' empty string from this branch.
                    If comp.Text.ToString = "" Then Continue For
                    ' Marker text that also contains "{" fails both tests and falls to the Else
                    ' branch, where it is treated as an expression.
                    If Not comp.Text.ToString.Contains("{") And Not comp.Text.ToString.Contains("|BOTCodeName") Then
                        ' The component's Text property is passed as it stands, and the lexicon
                        ' result replaces the whole value.
                        comp.Text.Value = Lexicon.GetLexiconText(CType(comp, Stimulsoft.Report.Components.StiText).Text)
                    ElseIf comp.Text.ToString.Contains("|BOTCodeName") And Not comp.Text.ToString.Contains("{") Then
                        ' For example, "Name|BOTCodeName" becomes "Name".
                        comp.Text.Value = comp.Text.ToString.Split("|")(0)
                    Else
                        ' leftSpaces is the index of the first "{" and therefore also the length
                        ' of the literal prefix. If the text starts with "{", it is 0 and the
                        ' prefix is empty.
                        leftSpaces = comp.Text.ToString.IndexOf("{")
                        ' This counts every space in the prefix, not only the leading ones.
                        count = comp.Text.ToString.Substring(0, leftSpaces).Count(Function(x) x = " ")
                        ' Worked example: for " Total due {Sum(x)}", "{" is at index 11, and the
                        ' prefix " Total due " holds 3 spaces. The result is 3 spaces, then the
                        ' lexicon text for " Total due ", then "{Sum(x)}".
                        comp.Text.Value = (New String(" ", count) + Lexicon.GetLexiconText(comp.Text.ToString.Substring(0, leftSpaces))) & comp.Text.ToString.Substring(leftSpaces)
                    End If
            End Select
        Next
        Dim t2 = Now
        Dim s As TimeSpan = t2.Subtract(t1)
        Dim msin As Double = s.TotalMilliseconds
    End Sub
    ''' <summary>
    ''' Maps a colour to black or white by its plain average brightness and keeps its alpha.
    ''' Averages below range give black, and all others give white.
    ''' </summary>
    Private Shared Function ConvertColor(ByVal color__1 As Color, ByVal range As Integer) As Color
        ' CInt widens the first operand, so the sum is Integer and 255*3 fits. The "/" gives a
        ' Double, which is rounded into c. Example: (200, 50, 49) sums to 299, which is 99.67 and
        ' rounds to 100, so the colour becomes white at range 100. (200, 50, 20) averages 90 and
        ' becomes black.
        Dim c As Integer = (CInt(color__1.R) + color__1.G + color__1.B) / 3
        Return If(c < range, Color.FromArgb(color__1.A, Color.Black), Color.FromArgb(color__1.A, Color.White))
    End Function

    ''' <summary>
    ''' Walks every page and converts each known component type's colours with a threshold of 100.
    ''' Components of any other type keep their colours.
    ''' </summary>
    Public Shared Sub MakeBlackAndWhite(ByVal report As Stimulsoft.Report.StiReport)

        For Each page As Stimulsoft.Report.Components.StiPage In report.Pages
            For Each comp As Stimulsoft.Report.Components.StiComponent In page.GetComponents
                Select Case comp.GetType.Name
                    Case "StiText"
                        ' The component is fetched again by its name and cast to the concrete
                        ' type, so this relies on component names being unique in the report.
                        Dim t1 As Stimulsoft.Report.Components.StiText = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiText)
                        ' Transparent fills are left alone. Any other brush is reduced to one
                        ' colour by StiBrush.ToColor and replaced with a solid black or white
                        ' brush.
                        If Stimulsoft.Base.Drawing.StiBrush.ToColor(t1.Brush) <> Color.Transparent Then t1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t1.Brush), 100))
                        t1.Border.Color = ConvertColor(t1.Border.Color, 100)
                        ' Clearing ComponentStyle unlinks the component from its named style, so
                        ' the colours set just above are the only ones it carries.
                        t1.ComponentStyle = ""
                    Case "StiCheckBox"
                        Dim t1 As Stimulsoft.Report.Components.StiCheckBox = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiCheckBox)
                        If Stimulsoft.Base.Drawing.StiBrush.ToColor(t1.Brush) <> Color.Transparent Then t1.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t1.Brush), 100))
                        t1.Border.Color = ConvertColor(t1.Border.Color, 100)
                        t1.ComponentStyle = ""
                    Case "StiImage"
                        Dim t2 As Stimulsoft.Report.Components.StiImage = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiImage)
                        If Stimulsoft.Base.Drawing.StiBrush.ToColor(t2.Brush) <> Color.Transparent Then t2.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t2.Brush), 100))
                        t2.Border.Color = ConvertColor(t2.Border.Color, 100)
                        t2.ComponentStyle = ""
                    Case "StiCrossRow"
                        Dim t3 As Stimulsoft.Report.CrossTab.StiCrossRow = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossRow)
                        ' Cross-tab cells have their Brush and TextBrush converted even when
                        ' transparent.
                        t3.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t3.Brush), 100))
                        t3.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t3.TextBrush), 100))
                        t3.Border.Color = ConvertColor(t3.Border.Color, 100)
                        t3.ComponentStyle = ""

                    Case "StiCrossSummary"
                        Dim t5 As Stimulsoft.Report.CrossTab.StiCrossSummary = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossSummary)
                        t5.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t5.Brush), 100))
                        t5.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t5.TextBrush), 100))
                        t5.Border.Color = ConvertColor(t5.Border.Color, 100)
                        t5.ComponentStyle = ""

                    Case "StiCrossSummaryHeader"
                        Dim t6 As Stimulsoft.Report.CrossTab.StiCrossSummaryHeader = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossSummaryHeader)
                        t6.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t6.Brush), 100))
                        t6.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t6.TextBrush), 100))
                        t6.Border.Color = ConvertColor(t6.Border.Color, 100)
                        t6.ComponentStyle = ""

                    Case "StiCrossRowTotal"
                        Dim t7 As Stimulsoft.Report.CrossTab.StiCrossRowTotal = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossRowTotal)
                        t7.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t7.Brush), 100))
                        t7.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t7.TextBrush), 100))
                        t7.Border.Color = ConvertColor(t7.Border.Color, 100)
                        t7.ComponentStyle = ""
                    Case "StiCrossColumn"
                        Dim t8 As Stimulsoft.Report.CrossTab.StiCrossColumn = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossColumn)
                        t8.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t8.Brush), 100))
                        t8.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t8.TextBrush), 100))
                        t8.Border.Color = ConvertColor(t8.Border.Color, 100)
                        t8.ComponentStyle = ""


                    Case "StiCrossColumnTotal"
                        Dim t9 As Stimulsoft.Report.CrossTab.StiCrossColumnTotal = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossColumnTotal)
                        t9.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t9.Brush), 100))
                        t9.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t9.TextBrush), 100))
                        t9.Border.Color = ConvertColor(t9.Border.Color, 100)
                        t9.ComponentStyle = ""

                    Case "StiHorizontalLinePrimitive"
                        Dim t10 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiHorizontalLinePrimitive)
                        ' Horizontal lines only have their colour converted, and their
                        ' ComponentStyle is kept.
                        t10.Color = ConvertColor(t10.Color, 100)

                    Case "StiVerticalLinePrimitive"
                        Dim t11 As Stimulsoft.Report.Components.StiVerticalLinePrimitive = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiVerticalLinePrimitive)
                        t11.Color = ConvertColor(t11.Color, 100)
                        t11.ComponentStyle = ""

                    Case "StiCrossTitle"
                        Dim t12 As Stimulsoft.Report.CrossTab.StiCrossTitle = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossTitle)
                        t12.Brush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t12.Brush), 100))
                        t12.TextBrush = New Stimulsoft.Base.Drawing.StiSolidBrush(ConvertColor(Stimulsoft.Base.Drawing.StiBrush.ToColor(t12.TextBrush), 100))
                        t12.Border.Color = ConvertColor(t12.Border.Color, 100)
                        t12.ComponentStyle = ""
                End Select
            Next
        Next
    End Sub


    ''' <summary>
    ''' Only the page named "Page1" is resized. The values 42 and 29.7 are A3 sizes in centimetres,
    ''' so they fit only a report whose unit is centimetres. The current orientation is kept.
    ''' </summary>
    Public Shared Sub PrintinA3Size(ByRef Rep As Stimulsoft.Report.StiReport)
        ' A wider page stays landscape. A square or taller page takes the portrait branch.
        If Rep.Pages("Page1").Width > Rep.Pages("Page1").Height Then
            Rep.Pages("Page1").Width = 42 'A3
            Rep.Pages("Page1").Height = 29.7 'A3
        Else
            Rep.Pages("Page1").Width = 29.7 'A3 
            Rep.Pages("Page1").Height = 42 'A3
        End If
    End Sub

    ''' <summary>
    ''' Restyles the borders of texts, images and checkboxes. Components inside a data band lose
    ''' their borders entirely. Any other component that already has a border gets a 1-wide solid
    ''' black line on its top and bottom only. Components with no border stay without one.
    ''' </summary>
    Public Shared Sub RemoveDividingLines(ByVal report As Stimulsoft.Report.StiReport, ByVal pmSummary As Boolean)

        For Each page As Stimulsoft.Report.Components.StiPage In report.Pages
            For Each comp As Stimulsoft.Report.Components.StiComponent In page.GetComponents
                Select Case comp.GetType.Name
                    Case "StiText"
                        Dim t1 As Stimulsoft.Report.Components.StiText = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiText)
                        ' Texts whose names start with "CompanyName" keep their borders unchanged.
                        If t1.Name.StartsWith("CompanyName") Then Continue For
                        If t1.Parent.GetType.Name = "StiDataBand" Then

                            If Not t1.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                ' Every border built in this method shares the same tail
                                ' arguments: False, 4 and a black solid brush.
                                t1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        ElseIf t1.Parent.GetType.Name = "StiContainer" AndAlso CType(t1.Parent, Stimulsoft.Report.Components.StiComponent).Parent.GetType.Name = "StiDataBand" Then
                            If Not t1.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        Else
                            If Not t1.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom, Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        End If
                        ' This check runs after the branch above, so a group-footer text that was
                        ' just given top and bottom lines loses them again when pmSummary is True.
                        If pmSummary = True Then
                            If t1.Parent.GetType.Name = "StiGroupFooterBand" Then
                                If Not t1.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                    t1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                                End If
                            ElseIf t1.Parent.GetType.Name = "StiContainer" AndAlso CType(t1.Parent, Stimulsoft.Report.Components.StiComponent).Parent.GetType.Name = "StiGroupFooterBand" Then
                                If Not t1.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                    t1.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                                End If
                            End If
                        End If

                    Case "StiImage"
                        Dim t2 As Stimulsoft.Report.Components.StiImage = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiImage)
                        ' Images and checkboxes count as data-band content only when the data band
                        ' is their direct parent.
                        If t2.Parent.GetType.Name = "StiDataBand" Then
                            If Not t2.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        Else
                            If Not t2.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom, Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        End If

                    Case "StiCheckBox"
                        Dim t2 As Stimulsoft.Report.Components.StiCheckBox = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiCheckBox)

                        If t2.Parent.GetType.Name = "StiDataBand" Then
                            If Not t2.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.Transparent, 0, Stimulsoft.Base.Drawing.StiPenStyle.None, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        Else
                            If Not t2.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                                t2.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.Top Or Stimulsoft.Base.Drawing.StiBorderSides.Bottom, Color.Black, 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                            End If
                        End If
                    Case "StiCrossRow"
                        Dim t3 As Stimulsoft.Report.CrossTab.StiCrossRow = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossRow)
                    Case "StiCrossSummary"
                        Dim t4 As Stimulsoft.Report.CrossTab.StiCrossSummary = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossSummary)
                        If Not t4.Border.Side = Stimulsoft.Base.Drawing.StiBorderSides.None Then
                            ' The sides are set to None, so no line is drawn even though a grey
                            ' colour and a width of 1 are given.
                            t4.Border = New Stimulsoft.Base.Drawing.StiBorder(Stimulsoft.Base.Drawing.StiBorderSides.None, Color.FromArgb(255, 155, 155, 155), 1, Stimulsoft.Base.Drawing.StiPenStyle.Solid, False, 4, New Stimulsoft.Base.Drawing.StiSolidBrush(Color.Black))
                        End If

                    Case "StiCrossSummaryHeader"
                        Dim t5 As Stimulsoft.Report.CrossTab.StiCrossSummaryHeader = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossSummaryHeader)

                    Case "StiCrossRowTotal"
                        Dim t6 As Stimulsoft.Report.CrossTab.StiCrossRowTotal = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossRowTotal)
                    Case "StiCrossColumn"
                        Dim t7 As Stimulsoft.Report.CrossTab.StiCrossColumn = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossColumn)


                    Case "StiCrossColumnTotal"
                        Dim t8 As Stimulsoft.Report.CrossTab.StiCrossColumnTotal = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossColumnTotal)


                    Case "StiHorizontalLinePrimitive"
                        Dim t9 As Stimulsoft.Report.Components.StiHorizontalLinePrimitive = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiHorizontalLinePrimitive)
                    Case "StiVerticalLinePrimitive"
                        Dim t10 As Stimulsoft.Report.Components.StiVerticalLinePrimitive = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.Components.StiVerticalLinePrimitive)


                    Case "StiCrossTitle"
                        Dim t11 As Stimulsoft.Report.CrossTab.StiCrossTitle = CType(report.GetComponentByName(comp.Name), Stimulsoft.Report.CrossTab.StiCrossTitle)

                End Select
            Next
        Next
    End Sub

    ''' <summary>
    ''' CurrentCulture is changed only on the calling thread. From then on, dates formatted on that
    ''' thread use Arabic (Saudi Arabia) conventions with Hijri years. CurrentUICulture is not
    ''' changed.
    ''' </summary>
    Public Shared Sub ApplyHijriCalendar()
        ' Define a new CultureInfo object
        Dim YourCultureInfo As New System.Globalization.CultureInfo("ar-SA")
        ' Object of HijriCalendar class
        Dim YourHijri As New System.Globalization.HijriCalendar
        ' Assign the HijriCalendar to calendar property of CultureInfo
        YourCultureInfo.DateTimeFormat.Calendar = YourHijri
        ' Assign this culture to current thread
        Threading.Thread.CurrentThread.CurrentCulture = YourCultureInfo
    End Sub

    ''' <summary>
    ''' Returns one new instance of each non-abstract subclass of T that is found in T's assembly.
    ''' Each subclass needs at least one public constructor, because the code reads m(0).
    ''' </summary>
    Public Shared Function GetSubClasses(Of T)() As List(Of T)
        Dim list = New List(Of T)()
        Dim types = FindSubClasses(Of T)().ToList()

        For Each q As Type In types
            If q.IsAbstract Then
                Continue For
            End If

            ' GetConstructors returns public instance constructors only, and the first one in the
            ' array is the one inspected.
            Dim m As System.Reflection.ConstructorInfo() = q.GetConstructors()
            Dim param As System.Reflection.ConstructorInfo = m(0)
            Dim args = New List(Of Object)()

            ' Only Boolean parameters receive a value, and each one gets True. A constructor (flag
            ' As Boolean) is given {True}, and a parameterless one is given an empty array.
            For Each item As System.Reflection.ParameterInfo In param.GetParameters()
                If item.ParameterType Is GetType(Boolean) Then
                    args.Add(True)
                End If
            Next
            ' Activator.CreateInstance chooses the constructor that matches the argument array. A
            ' first constructor with non-Boolean parameters yields too few arguments, and then no
            ' constructor may match.
            list.Add(CType(Activator.CreateInstance(q, args.ToArray()), T))

        Next
        Return list
    End Function

    ''' <summary>
    ''' Searches only the assembly that defines TBaseType. IsSubclassOf includes indirect
    ''' descendants but excludes TBaseType itself, and it finds no implementers when TBaseType is an
    ''' interface.
    ''' </summary>
    Public Shared Function FindSubClasses(Of TBaseType)() As IEnumerable(Of Type)
        Dim baseType = GetType(TBaseType)
        Dim assembly = baseType.Assembly

        ' assembly.GetTypes() runs when the query is built. The Where filter runs later, each time
        ' the result is enumerated.
        Return (From x In assembly.GetTypes() Where x.IsSubclassOf(baseType) Select x)

    End Function

End Class
End Namespace
