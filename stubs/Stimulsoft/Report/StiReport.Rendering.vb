' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' What the Daltedex reports ask of a report beyond loading a template: its pages and components
' (read from the template's <Pages> element, or built in code), the data registered with RegData,
' the style sheet, and Render, which fills the pages from the registered data into plain lines
' (RenderedLines) that can be read back: one line per printed band, holding its texts' values, after
' a line for each variable and before a line for each row of a registered list that no band shows.
' Template pages: <Pages><Page Name="Page1"><DataBand Name="..." DataSourceName="..."><Text Name="..." Text="{Source.Field}" />
' ...; an element named X is the component StiX, its attributes set the properties of the same name.
Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab

Namespace Stimulsoft.Report

    Partial Public Class StiPagesCollection
        Inherits System.Collections.ObjectModel.Collection(Of StiPage)
    End Class

    ''' <summary>A report's style sheet: the style names read from a style stream.</summary>
    Partial Public Class StiStylesCollection
        Inherits System.Collections.ObjectModel.Collection(Of String)

        ''' <summary>Reads the style names from a style sheet (&lt;Styles&gt;&lt;Style Name="..."/&gt;); a stream that isn't one adds none.</summary>
        Public Overloads Sub Load(ByVal stream As Stream)
            Try
                Dim root = XDocument.Load(stream).Root
                For Each s In root.Descendants("Style")
                    Add(If(CStr(s.Attribute("Name")), ""))
                Next
            Catch ex As System.Xml.XmlException
            End Try
        End Sub
    End Class

    ''' <summary>One printed line of a rendered report: the band that printed it and its texts' values by name.</summary>
    Public Class StiRenderedLine
        Public Property BandName As String
        Public Property BandType As String
        Public ReadOnly Property Texts As New List(Of KeyValuePair(Of String, String))

        ''' <summary>The value of the named text on this line (Nothing when the line has no such text).</summary>
        Public Function Item(ByVal textName As String) As String
            For Each t In Texts
                If t.Key = textName Then Return t.Value
            Next
            Return Nothing
        End Function

        ''' <summary>True where the line shows each value with its name (a variable, a row of a list no band shows).</summary>
        Public Property Named As Boolean

        Public Overrides Function ToString() As String
            Return BandName & ": " & String.Join(" | ", Texts.Select(Function(t) If(Named, t.Key & "=" & t.Value, t.Value)))
        End Function
    End Class

    Partial Public Class StiReport

        Private _pages As StiPagesCollection
        Private _pagesSource As Byte()
        Private ReadOnly _data As New Dictionary(Of String, IEnumerable)(StringComparer.OrdinalIgnoreCase)

        Public Property ReportAlias As String = ""

        Public ReadOnly Property Styles As New StiStylesCollection

        ''' <summary>The lines the last Render printed.</summary>
        Public ReadOnly Property RenderedLines As New List(Of StiRenderedLine)

        ''' <summary>The report's pages, as its template declares them (built in code where no template says otherwise).</summary>
        Public ReadOnly Property Pages As StiPagesCollection
            Get
                If _pages Is Nothing OrElse _pagesSource IsNot _template Then
                    _pages = New StiPagesCollection
                    _pagesSource = _template
                    If _template IsNot Nothing Then ReadPages(_template, _pages)
                End If
                Return _pages
            End Get
        End Property

        ''' <summary>All components of all pages (nested ones included); find one by name with the collection's indexer.</summary>
        Public Function GetComponents() As StiComponentsCollection
            Dim all As New StiComponentsCollection()
            For Each p In Pages
                all.Add(p)
                For Each c In p.GetComponentsList()
                    all.Add(c)
                Next
            Next
            Return all
        End Function

        Public Function GetComponentByName(ByVal name As String) As StiComponent
            Return GetComponents()(name)
        End Function

        ''' <summary>Registers a data source under a name; bands whose DataSourceName is that name print its rows.</summary>
        Public Sub RegData(ByVal name As String, ByVal data As Object)
            Dim rows = TryCast(data, IEnumerable)
            If TypeOf data Is DataTable Then rows = CType(data, DataTable).Rows
            If rows Is Nothing Then Throw New ArgumentException("Data must be a list or a table.", NameOf(data))
            _data(name) = rows
        End Sub

        ''' <summary>The data registered under a name (Nothing when none is).</summary>
        Public Function GetRegisteredData(ByVal name As String) As IEnumerable
            Dim rows As IEnumerable = Nothing
            _data.TryGetValue(name, rows)
            Return rows
        End Function

        ''' <summary>
        ''' Fills RenderedLines: first a line for each variable the report was given ("Variable: Name=value"),
        ''' then the pages filled from the registered data, then each registered list that no data band or
        ''' cross-tab of the pages shows, a line a row with its plain fields ("ListName: Field=value | ...").
        ''' </summary>
        Public Sub Render()
            RenderedLines.Clear()
            For Each v In Dictionary.Variables
                Dim line As New StiRenderedLine With {.BandName = "Variable", .BandType = "Variable", .Named = True}
                line.Texts.Add(New KeyValuePair(Of String, String)(v.Name, New TextFormats.StiGeneralFormatService().Format(v.ValueObject)))
                RenderedLines.Add(line)
            Next
            For Each p In Pages
                RenderContainer(p)
            Next
            Dim shown As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            ' A band shows a list when it prints a text of its rows; a cross-tab when it sums a value of them.
            For Each c In Pages.SelectMany(Function(p) p.GetComponentsList()).Where(Function(x) x.Enabled)
                If TypeOf c Is StiDataBand AndAlso CType(c, StiDataBand).GetComponentsList().OfType(Of StiText)().Any() Then shown.Add(CType(c, StiDataBand).DataSourceName)
                If TypeOf c Is StiCrossTab Then
                    For Each s In CType(c, StiCrossTab).GetComponentsList().OfType(Of StiCrossSummary)().Where(Function(x) x.Enabled AndAlso Not String.IsNullOrEmpty(x.Value.Value))
                        shown.Add(If(String.IsNullOrEmpty(CType(c, StiCrossTab).DataSourceName), SourceOf(s.Value.Value), CType(c, StiCrossTab).DataSourceName))
                    Next
                End If
            Next
            For Each list In _data.Where(Function(d) Not shown.Contains(d.Key))
                For Each row In list.Value
                    RenderedLines.Add(PlainLine(list.Key, row))
                Next
            Next
        End Sub

        ''' <summary>A row of a list that no band shows: its fields of plain value (text, number, date, yes/no) by name.</summary>
        Private Shared Function PlainLine(ByVal name As String, ByVal row As Object) As StiRenderedLine
            Dim line As New StiRenderedLine With {.BandName = name, .BandType = "Data", .Named = True}
            Dim format As New TextFormats.StiGeneralFormatService()
            Dim dataRow = TryCast(row, DataRow)
            If dataRow IsNot Nothing Then
                For Each column As DataColumn In dataRow.Table.Columns
                    line.Texts.Add(New KeyValuePair(Of String, String)(column.ColumnName, format.Format(If(IsDBNull(dataRow(column)), Nothing, dataRow(column)))))
                Next
                Return line
            End If
            For Each prop In row.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
                Dim t = If(Nullable.GetUnderlyingType(prop.PropertyType), prop.PropertyType)
                If prop.GetIndexParameters().Length > 0 OrElse Not (t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse t Is GetType(Date)) Then Continue For
                line.Texts.Add(New KeyValuePair(Of String, String)(prop.Name, format.Format(prop.GetValue(row, Nothing))))
            Next
            Return line
        End Function

        Private Sub RenderContainer(ByVal container As StiContainer)
            Dim children = container.Components.Where(Function(c) c.Enabled).ToList()
            Dim i = 0
            While i < children.Count
                Dim c = children(i)
                If TypeOf c Is StiGroupHeaderBand OrElse TypeOf c Is StiDataBand Then
                    ' A run of group headers, the data band they group, and its group footers.
                    Dim headers As New List(Of StiGroupHeaderBand)
                    While i < children.Count AndAlso TypeOf children(i) Is StiGroupHeaderBand
                        headers.Add(CType(children(i), StiGroupHeaderBand))
                        i += 1
                    End While
                    Dim band As StiDataBand = Nothing
                    If i < children.Count Then band = TryCast(children(i), StiDataBand)
                    If band Is Nothing Then
                        For Each h In headers
                            PrintBand(h, Nothing, New List(Of Object))
                        Next
                        Continue While
                    End If
                    i += 1
                    Dim footers As New List(Of StiGroupFooterBand)
                    While i < children.Count AndAlso TypeOf children(i) Is StiGroupFooterBand AndAlso footers.Count < headers.Count
                        footers.Add(CType(children(i), StiGroupFooterBand))
                        i += 1
                    End While
                    Dim rows = SortRows(band, RowsOf(band.DataSourceName))
                    RenderGroups(headers, 0, band, footers, rows)
                    Continue While
                End If
                If TypeOf c Is StiCrossTab Then
                    RenderCrossTab(CType(c, StiCrossTab))
                ElseIf TypeOf c Is StiBand Then
                    PrintBand(CType(c, StiBand), Nothing, AllRows())
                ElseIf TypeOf c Is StiContainer AndAlso TypeOf c IsNot StiPanel Then
                    RenderContainer(CType(c, StiContainer))
                ElseIf TypeOf c Is StiContainer Then
                    PrintBand(CType(c, StiContainer), Nothing, AllRows())
                End If
                i += 1
            End While
        End Sub

        Private Sub RenderGroups(ByVal headers As List(Of StiGroupHeaderBand), ByVal level As Integer, ByVal band As StiDataBand,
                                 ByVal footers As List(Of StiGroupFooterBand), ByVal rows As List(Of Object))
            If level >= headers.Count Then
                For Each row In rows
                    PrintBand(band, row, New List(Of Object) From {row})
                Next
                Return
            End If
            Dim header = headers(level)
            Dim groups As New List(Of KeyValuePair(Of String, List(Of Object)))
            For Each row In rows
                Dim key = Evaluate(header.Condition.Value, row, rows)
                If groups.Count = 0 OrElse groups(groups.Count - 1).Key <> key Then
                    groups.Add(New KeyValuePair(Of String, List(Of Object))(key, New List(Of Object)))
                End If
                groups(groups.Count - 1).Value.Add(row)
            Next
            For Each g In groups
                PrintBand(header, g.Value(0), g.Value)
                RenderGroups(headers, level + 1, band, footers, g.Value)
                Dim footerIndex = headers.Count - 1 - level
                If footerIndex < footers.Count Then PrintBand(footers(footerIndex), g.Value(0), g.Value)
            Next
        End Sub

        Private Sub PrintBand(ByVal band As StiContainer, ByVal row As Object, ByVal rows As List(Of Object))
            Dim line As New StiRenderedLine With {.BandName = band.Name, .BandType = band.GetType().Name}
            For Each c In band.GetComponentsList()
                If Not c.Enabled Then Continue For
                Dim text = TryCast(c, StiText)
                If text IsNot Nothing Then
                    line.Texts.Add(New KeyValuePair(Of String, String)(c.Name, Evaluate(text.Text.Value, row, rows, text.TextFormat)))
                End If
                Dim check = TryCast(c, StiCheckBox)
                If check IsNot Nothing Then
                    line.Texts.Add(New KeyValuePair(Of String, String)(c.Name, Evaluate(check.Checked.Value, row, rows)))
                End If
            Next
            ' A band with nothing to print (a plain template's empty band) prints no line.
            If line.Texts.Count > 0 Then RenderedLines.Add(line)
        End Sub

        ''' <summary>Cross-tab: one line per row value, a cell per column value, holding the summary over their rows.</summary>
        Private Sub RenderCrossTab(ByVal crossTab As StiCrossTab)
            Dim fields = crossTab.GetComponentsList()
            Dim rowHeaders = fields.OfType(Of StiCrossRow)().Where(Function(f) f.Enabled).ToList()
            Dim colHeaders = fields.OfType(Of StiCrossColumn)().Where(Function(f) f.Enabled).ToList()
            Dim summaries = fields.OfType(Of StiCrossSummary)().Where(Function(f) f.Enabled).ToList()
            Dim rows = RowsOf(crossTab.DataSourceName)
            If rows.Count = 0 AndAlso summaries.Count > 0 Then rows = RowsOf(SourceOf(summaries(0).Value.Value))
            ' Headers group the rows on their Value and show their DisplayValue.
            Dim keyOf = Function(headers As IEnumerable(Of StiCrossHeader), r As Object) String.Join("/", headers.Select(Function(h) Evaluate(h.Value.Value, r, rows)))
            Dim textOf = Function(headers As IEnumerable(Of StiCrossHeader), r As Object) String.Join("/", headers.Select(Function(h) Evaluate(h.DisplayValue.Value, r, rows)))
            Dim columns = rows.GroupBy(Function(r) keyOf(colHeaders, r)).Select(Function(c) New KeyValuePair(Of String, String)(c.Key, textOf(colHeaders, c.First()))).ToList()
            Dim rowGroups = rows.GroupBy(Function(r) keyOf(rowHeaders, r))
            For Each g In rowGroups
                Dim line As New StiRenderedLine With {.BandName = crossTab.Name, .BandType = "StiCrossTab"}
                line.Texts.Add(New KeyValuePair(Of String, String)("Row", textOf(rowHeaders, g.First())))
                For Each column In columns
                    Dim cellRows = g.Where(Function(r) keyOf(colHeaders, r) = column.Key).ToList()
                    For Each s In summaries
                        line.Texts.Add(New KeyValuePair(Of String, String)(If(column.Value = "", s.Name, column.Value & "/" & s.Name), CellText(crossTab, s, cellRows)))
                    Next
                Next
                RenderedLines.Add(line)
            Next
        End Sub

        Private Function Summarize(ByVal s As StiCrossSummary, ByVal rows As List(Of Object)) As String
            Dim expr = Unbrace(s.Value.Value)
            Dim values = rows.Select(Function(r) FieldValue(r, expr)).Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v)).ToList()
            Select Case s.Summary
                Case CrossTab.Core.StiSummaryType.Count : Return values.Count.ToString()
                Case CrossTab.Core.StiSummaryType.CountDistinct : Return values.Select(Function(v) v.ToString()).Distinct().Count().ToString()
                Case CrossTab.Core.StiSummaryType.None : Return If(values.Count > 0, s.TextFormat.Format(values(0)), "")
            End Select
            Dim numbers = values.Where(Function(v) IsNumeric(v)).Select(Function(v) CDec(v)).ToList()
            If numbers.Count = 0 Then Return ""
            Select Case s.Summary
                Case CrossTab.Core.StiSummaryType.Average : Return s.TextFormat.Format(numbers.Average())
                Case CrossTab.Core.StiSummaryType.Min : Return s.TextFormat.Format(numbers.Min())
                Case CrossTab.Core.StiSummaryType.Max : Return s.TextFormat.Format(numbers.Max())
                Case Else : Return s.TextFormat.Format(numbers.Sum())
            End Select
        End Function

        Private Function AllRows() As List(Of Object)
            Dim first = _data.Values.FirstOrDefault()
            If first Is Nothing Then Return New List(Of Object)
            Return first.Cast(Of Object)().ToList()
        End Function

        Private Function RowsOf(ByVal name As String) As List(Of Object)
            Dim rows = GetRegisteredData(If(name, ""))
            If rows Is Nothing Then Return New List(Of Object)
            Return rows.Cast(Of Object)().ToList()
        End Function

        Private Shared Function SourceOf(ByVal expression As String) As String
            Dim m = Regex.Match(If(expression, ""), "\{\s*([A-Za-z_][A-Za-z0-9_]*)\.")
            Return If(m.Success, m.Groups(1).Value, "")
        End Function

        Private Shared Function Unbrace(ByVal expression As String) As String
            Return If(expression, "").Trim().TrimStart("{"c).TrimEnd("}"c).Trim()
        End Function

        Private Function SortRows(ByVal band As StiDataBand, ByVal rows As List(Of Object)) As List(Of Object)
            Dim sort = If(band.Sort, New String() {})
            If sort.Length < 2 Then Return rows
            Dim ordered As IOrderedEnumerable(Of Object) = Nothing
            For k = 0 To sort.Length - 2 Step 2
                Dim column = sort(k + 1)
                Dim descending = String.Equals(sort(k), "DESC", StringComparison.OrdinalIgnoreCase)
                Dim keyOf As Func(Of Object, IComparable) = Function(r) TryCast(FieldValue(r, column), IComparable)
                If ordered Is Nothing Then
                    ordered = If(descending, rows.OrderByDescending(keyOf), rows.OrderBy(keyOf))
                Else
                    ordered = If(descending, ordered.ThenByDescending(keyOf), ordered.ThenBy(keyOf))
                End If
            Next
            Return ordered.ToList()
        End Function

        ''' <summary>
        ''' Fills an expression's "{...}" parts: {Source.Field} from the row, {Variable} from the
        ''' dictionary, {"text"} as its text, {Sum(Source.Field)}, {Count()}, {Avg|Min|Max(Source.Field)} over the rows in
        ''' scope. A part it can't resolve stays as written.
        ''' </summary>
        Private Function Evaluate(ByVal expression As String, ByVal row As Object, ByVal rows As List(Of Object),
                                  Optional ByVal format As TextFormats.StiFormatService = Nothing) As String
            If String.IsNullOrEmpty(expression) Then Return ""
            If format Is Nothing Then format = New TextFormats.StiGeneralFormatService()
            Return Regex.Replace(expression, "\{([^{}]*)\}",
                Function(m)
                    Dim inner = m.Groups(1).Value.Trim()
                    Dim agg = Regex.Match(inner, "^(Sum|Count|Avg|Min|Max)\s*\(\s*([^()]*?)\s*\)$", RegexOptions.IgnoreCase)
                    If agg.Success Then
                        Dim scope = If(rows, New List(Of Object))
                        If agg.Groups(1).Value.Equals("Count", StringComparison.OrdinalIgnoreCase) Then Return scope.Count.ToString()
                        Dim field = agg.Groups(2).Value
                        Dim numbers = scope.Select(Function(r) FieldValue(r, field)).Where(Function(v) v IsNot Nothing AndAlso Not IsDBNull(v) AndAlso IsNumeric(v)).Select(Function(v) CDec(v)).ToList()
                        If numbers.Count = 0 Then Return format.Format(0D)
                        Select Case agg.Groups(1).Value.ToLowerInvariant()
                            Case "avg" : Return format.Format(numbers.Average())
                            Case "min" : Return format.Format(numbers.Min())
                            Case "max" : Return format.Format(numbers.Max())
                            Case Else : Return format.Format(numbers.Sum())
                        End Select
                    End If
                    If Regex.IsMatch(inner, "^""[^""]*""$") Then Return inner.Substring(1, inner.Length - 2)
                    If Dictionary.Variables.Contains(inner) Then Return format.Format(Dictionary.Variables(inner).ValueObject)
                    If row IsNot Nothing AndAlso Regex.IsMatch(inner, "^[A-Za-z_][A-Za-z0-9_]*(\.[A-Za-z_][A-Za-z0-9_]*)+$") Then
                        Dim found As Boolean
                        Dim value = FieldValue(row, inner, found)
                        If found Then Return format.Format(value)
                    End If
                    Return m.Value
                End Function)
        End Function

        Private Shared Function FieldValue(ByVal row As Object, ByVal path As String) As Object
            Dim found As Boolean
            Return FieldValue(row, path, found)
        End Function

        ''' <summary>The row's field named by "Source.Field" (or "Field"): a property, or a column of a DataRow.</summary>
        Private Shared Function FieldValue(ByVal row As Object, ByVal path As String, ByRef found As Boolean) As Object
            found = False
            If row Is Nothing Then Return Nothing
            Dim parts = path.Split("."c)
            Dim name = parts(parts.Length - 1)
            Dim dataRow = TryCast(row, DataRow)
            If dataRow IsNot Nothing Then
                If Not dataRow.Table.Columns.Contains(name) Then Return Nothing
                found = True
                Return dataRow(name)
            End If
            Dim prop = row.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
            If prop Is Nothing Then Return Nothing
            found = True
            Return prop.GetValue(row, Nothing)
        End Function

        ''' <summary>Reads the template's pages: each element StiX with its attributes as properties.</summary>
        Private Shared Sub ReadPages(ByVal template As Byte(), ByVal pages As StiPagesCollection)
            Dim root As XElement
            Using stream As New MemoryStream(template)
                root = XDocument.Load(stream).Root
            End Using
            Dim pagesElement = root.Element("Pages")
            If pagesElement Is Nothing Then Return
            For Each pageElement In pagesElement.Elements()
                Dim page = TryCast(ReadComponent(pageElement), StiPage)
                If page IsNot Nothing Then pages.Add(page)
            Next
        End Sub

        Private Shared Function ReadComponent(ByVal element As XElement) As StiComponent
            Dim type = ComponentType(element.Name.LocalName)
            If type Is Nothing Then Throw New InvalidDataException("Unknown report component <" & element.Name.LocalName & ">.")
            Dim component = CType(Activator.CreateInstance(type), StiComponent)
            For Each attribute In element.Attributes()
                SetProperty(component, attribute.Name.LocalName, attribute.Value)
            Next
            Dim container = TryCast(component, StiContainer)
            For Each child In element.Elements()
                If container Is Nothing Then Throw New InvalidDataException("<" & element.Name.LocalName & "> can't hold components.")
                container.Components.Add(ReadComponent(child))
            Next
            Return component
        End Function

        Private Shared Function ComponentType(ByVal elementName As String) As Type
            For Each t In GetType(StiReport).Assembly.GetTypes()
                If t.Name = "Sti" & elementName AndAlso GetType(StiComponent).IsAssignableFrom(t) AndAlso Not t.IsAbstract Then Return t
            Next
            Return Nothing
        End Function

        Private Shared Sub SetProperty(ByVal target As Object, ByVal name As String, ByVal text As String)
            Dim prop = target.GetType().GetProperty(name, BindingFlags.Public Or BindingFlags.Instance)
            If prop Is Nothing OrElse Not prop.CanWrite Then Throw New InvalidDataException("Unknown property " & name & " of " & target.GetType().Name & ".")
            Dim t = prop.PropertyType
            Dim value As Object
            If GetType(StiExpression).IsAssignableFrom(t) Then
                value = Activator.CreateInstance(t)
                CType(value, StiExpression).Value = text
            ElseIf t.IsEnum Then
                value = [Enum].Parse(t, text, True)
            ElseIf t Is GetType(String()) Then
                value = text.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()).ToArray()
            Else
                value = Convert.ChangeType(text, t, Globalization.CultureInfo.InvariantCulture)
            End If
            prop.SetValue(target, value, Nothing)
        End Sub

    End Class

End Namespace

Namespace Stimulsoft.Report.Dictionary

    ''' <summary>A report variable: a name and the value the report prints for it.</summary>
    Partial Public Class StiVariable
        Public Sub New()
        End Sub
        Public Sub New(ByVal name As String, ByVal value As Object)
            Me.Name = name
            Me.ValueObject = value
        End Sub
        Public Property Name As String
        Public Property ValueObject As Object
    End Class

    Partial Public Class StiVariablesCollection
        Inherits System.Collections.ObjectModel.KeyedCollection(Of String, StiVariable)
        Public Sub New()
            MyBase.New(StringComparer.OrdinalIgnoreCase)
        End Sub
        Protected Overrides Function GetKeyForItem(ByVal item As StiVariable) As String
            Return item.Name
        End Function
    End Class

    Partial Public Class StiDictionary
        Public ReadOnly Property Variables As New StiVariablesCollection
    End Class

End Namespace
