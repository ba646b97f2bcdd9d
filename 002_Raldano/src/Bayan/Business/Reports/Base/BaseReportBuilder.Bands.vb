' Bayan copy of the Daltedex report file Daltedex/Business/Reports/BaseReportBuilder.Bands.vb (the sibling line's report base), in the Bayan types.
Imports System.Linq.Expressions
Imports System.Reflection
Imports System.Drawing

Imports Stimulsoft.Report
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Base.Drawing
Imports Raldano.Bayan.Reports
Imports Raldano.Bayan.Reports.Functions


Namespace Bayan.Business.Reports

    '
    '=======================================================
    'Service for the SOLUTION: 'Stimulsoft.Reports'
    '=======================================================
    '

    Partial Public MustInherit Class BaseReportBuilder
        Inherits BayanReportBase

        ''' <summary>
        ''' Chooses the page template from TotalWidth. Below 21 loads the portrait template, and
        ''' above 21 up to 29.7 loads the landscape one. Anything else gets the landscape template
        ''' resized to a custom page TotalWidth wide and 29.7 high. A width of exactly 21 fails both
        ''' of the first tests and so takes the custom branch, giving a 21 by 29.7 page; a width of
        ''' 35 gives a 35 by 29.7 page.
        ''' </summary>
        Private Function GetReport() As StiReport
            Dim myReport As New StiReport
            If TotalWidth < 21 Then
                myReport.Load(Raldano.Bayan.Reports.Functions.GetReportTemplates(ReportOrientation.Portrait))
            ElseIf TotalWidth > 21 AndAlso TotalWidth <= 29.7 Then
                myReport.Load(Raldano.Bayan.Reports.Functions.GetReportTemplates(ReportOrientation.Landscape))
            Else
                'Cusome Page Size
                myReport.Load(Raldano.Bayan.Reports.Functions.GetReportTemplates(ReportOrientation.Landscape))
                myReport.Pages(0).PaperSize = System.Drawing.Printing.PaperKind.Custom
                myReport.Pages(0).Width = TotalWidth
                myReport.Pages(0).Height = 29.7
            End If


            Return myReport
        End Function

        ''' <summary>
        ''' Adds the top header band to the page and then fills it with column captions, which are
        ''' placed from the same cell widths the data band uses.
        ''' </summary>
        Private Sub CreateHeaderBand(ByRef Page As StiPage)
            Dim MainHeaderDataBand As New StiHeaderBand
            MainHeaderDataBand.Height = ReclamSize(HeaderHight)
            MainHeaderDataBand.Name = "MainHeaderBand"
            Page.Components.Add(MainHeaderDataBand)
            CreateTextsInHeaderBand(MainHeaderDataBand)
        End Sub

        ''' <summary>
        ''' Lays out one caption per column from left to right, advancing PosX by each text's width.
        ''' The detailed view captions every cell starting at x 0. The summarized view starts at
        ''' 6.6, leaving room for the head count caption placed at 0, and captions only cells that
        ''' have a summary. For example, summarized cells Name, Salary (summary, width 2), Grade (no
        ''' summary) and Bonus (summary, width 2) put HeadCount at 0, Salary at 6.6 and Bonus at
        ''' 8.6.
        ''' </summary>
        Private Sub CreateTextsInHeaderBand(ByRef MainHeaderDataBand As StiHeaderBand)
            Dim ReportView As ReportType = GetReportView(FilterCriteiraObj)
            Dim PosX As Double = 0
            If ReportView = ReportType.Detailed Then
                PosX = 0
            Else
                PosX = 6.6
            End If
            '
            'Header cell objects
            '
            For Each C As RunTimeDataCell In DataCellList

                If ReportView = ReportType.Detailed Then

                    ' Width follows the cell's own size, so header columns line up with the data
                    ' texts that CreateTextsInDataBand places from the same widths.
                    Dim TextHeaderBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), HeaderHight))
                    PosX += TextHeaderBand.Width

                    ' An explicit run-time caption wins. Otherwise FieldName, which holds lexicon
                    ' text, is compared with the lexicon captions for the number and name columns
                    ' to pick the employee-specific labels.
                    If String.IsNullOrEmpty(C.RunTimeHeaderCaption) Then
                        If C.FieldName = Lexicon.GetLexiconText(HeaderCaption.Number.ToString) Then
                            'Just when detailed report view
                            If ReportView = ReportType.Detailed Then TextHeaderBand.Text = Lexicon.GetLexiconText("EmployeeNumberReport")
                        ElseIf C.FieldName = Lexicon.GetLexiconText(HeaderCaption.Name.ToString) Then
                            'Just when detailed report view
                            If ReportView = ReportType.Detailed Then TextHeaderBand.Text = Lexicon.GetLexiconText("EmployeeNameReport")
                        Else
                            TextHeaderBand.Text = C.FieldName
                        End If
                    Else
                        TextHeaderBand.Text = C.RunTimeHeaderCaption
                    End If

                    ' Summary columns are right-aligned, except the name column, which stays
                    ' left-aligned like the non-summary columns.
                    If C.HaveSummary And Not C.FieldName = Lexicon.GetLexiconText(HeaderCaption.Name.ToString) Then
                        TextHeaderBand.HorAlignment = StiTextHorAlignment.Right
                    Else
                        TextHeaderBand.HorAlignment = StiTextHorAlignment.Left
                    End If
                    ' The HeaderText suffix keeps header names apart from the DataText and
                    ' FooterText components built from the same FieldValue.
                    TextHeaderBand.Name = C.FieldValue.ToString & "HeaderText"
                    TextHeaderBand.ComponentStyle = HeaderStyle

                    MainHeaderDataBand.Components.Add(TextHeaderBand)
                Else
                    Dim TextHeaderBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), HeaderHight))
                    PosX += TextHeaderBand.Width

                    If String.IsNullOrEmpty(C.RunTimeHeaderCaption) Then


                        ' The name column's slot is given to the fixed head count caption. The
                        ' width added above is taken back, so the next caption starts where this
                        ' one would have.
                        If C.FieldName = Lexicon.GetLexiconText(HeaderCaption.Name.ToString) Then
                            FillFixedHeaderTextsInSummarized(MainHeaderDataBand)
                            PosX -= TextHeaderBand.Width
                            Continue For
                        ElseIf C.HaveSummary Then
                            TextHeaderBand.Text = C.FieldName
                        Else
                            ' Cells without a summary get no caption in the summarized view.
                            ' Undoing the advance keeps the later captions packed with no gap.
                            PosX -= TextHeaderBand.Width
                            Continue For
                        End If
                    Else
                        If C.HaveSummary Then
                            TextHeaderBand.Text = C.RunTimeHeaderCaption
                        Else
                            PosX -= TextHeaderBand.Width
                            Continue For
                        End If
                    End If

                    ' Summarized captions are always centered, unlike the detailed view, which
                    ' aligns by summary.
                    TextHeaderBand.HorAlignment = StiTextHorAlignment.Center

                    TextHeaderBand.Name = C.FieldValue.ToString & "HeaderText"
                    TextHeaderBand.ComponentStyle = HeaderStyle

                    MainHeaderDataBand.Components.Add(TextHeaderBand)
                End If

            Next
        End Sub

        ''' <summary>
        ''' Places the HeadCount caption at x 0 with width 6.6. This is the same block that group
        ''' and footer bands fill with a 5.8 title and a 0.8 count.
        ''' </summary>
        Private Sub FillFixedHeaderTextsInSummarized(ByRef MainHeaderDataBand As StiHeaderBand)
            Dim PosX As Double = 0
            Dim TextHeaderBandCount As New StiText(New RectangleD(PosX, 0, ReclamSize(6.6), FooterHight))
            TextHeaderBandCount.Text = Lexicon.GetLexiconText("HeadCount")
            TextHeaderBandCount.HorAlignment = StiTextHorAlignment.Center
            TextHeaderBandCount.DockStyle = StiDockStyle.None
            TextHeaderBandCount.Name = "HeadCountHeaderCellText"
            TextHeaderBandCount.ComponentStyle = HeaderStyle

            MainHeaderDataBand.Components.Add(TextHeaderBandCount)

        End Sub

        ''' <summary>
        ''' Builds one group header band per entry in UsedGroupBandList, in list order.
        ''' GroupLevelIndex counts from 1, so each level gets its own name suffix and style. Each
        ''' band gets its grouping condition and its fixed title and count texts in the first 6.6
        ''' units. The per-column texts follow from x 6.6 onward, matching the summarized header
        ''' layout.
        ''' </summary>
        Private Sub CreateGroupHeaderBand(ByRef Page As StiPage)
            Dim MainGroupHeaderBand As StiGroupHeaderBand
            Dim ReportView As ReportType = GetReportView(FilterCriteiraObj)
            Dim PosX As Double = 0
            Dim GroupLevelIndex As Integer = 0
            For Each GroupBand As GroupBand In UsedGroupBandList
                '
                'Create Band
                '
                PosX = 0
                MainGroupHeaderBand = New StiGroupHeaderBand()
                GroupLevelIndex += 1
                MainGroupHeaderBand.Name = GroupBand.FieldType.ToString & "GroupHeaderBand"
                ' Page breaks before groups and group headers repeated on every page follow the
                ' user's options, read again for each band.
                MainGroupHeaderBand.NewPageBefore = IsOptionSelected(FilterCriteiraObj, OptionsEnum.PageBreak)
                MainGroupHeaderBand.PrintOnAllPages = IsOptionSelected(FilterCriteiraObj, OptionsEnum.PrintGroupHeadersOnAllPages)

                AddGroupCondition(MainGroupHeaderBand, GroupBand, DataSetNames.First)
                FillFixedGroupTexts(MainGroupHeaderBand, GroupBand, GroupLevelIndex)

                PosX = ReclamSize(6.6)
                For Each V As RunTimeDataCell In VariableDataCellList
                    ' An employee name cell with a summary always gets its aggregate text,
                    ' whatever the view.
                    If V.FieldValue = ReportProcessingMethod.FieldName.EmployeeName AndAlso V.HaveSummary AndAlso V.SummaryType.HasValue Then
                        'Create Text
                        Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(V.GetCellSize.Width), ReclamSize(GroupHeight)))
                        PosX += ReclamSize(TextDataBand.Width)
                        TextDataBand.HorAlignment = V.HorAlignment
                        FillTextField(V, TextDataBand, DataSetNames.First, True)
                        TextDataBand.Name = V.FieldValue.ToString & "GroupHeaderBandText" & GroupLevelIndex.ToString
                        ' GroupLevelStyle is a format string filled with the level index, so bands
                        ' at different nesting depths take different style names.
                        TextDataBand.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)

                        MainGroupHeaderBand.Components.Add(TextDataBand)

                    Else
                        ' In the detailed view, a column without a summary still gets an empty
                        ' text of its width, so the later summary texts stay above their data
                        ' columns.
                        If ReportView = ReportType.Detailed Then
                            'Skip because does not have summary
                            Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(V.GetCellSize.Width), FooterHight))
                            PosX += ReclamSize(V.GetCellSize.Width)
                            TextDataBand.Name = V.FieldValue.ToString & "GroupHeaderBandText" & GroupLevelIndex.ToString
                            TextDataBand.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)

                            MainGroupHeaderBand.Components.Add(TextDataBand)

                        ElseIf ReportView = ReportType.Summarized AndAlso V.HaveSummary AndAlso V.SummaryType.HasValue Then
                            'Create Text
                            Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(V.GetCellSize.Width), ReclamSize(GroupHeight)))
                            ' In the summarized view only summary columns are placed, packed from
                            ' 6.6 like the header captions. Columns without a summary take no
                            ' space.
                            PosX += ReclamSize(TextDataBand.Width)
                            TextDataBand.HorAlignment = V.HorAlignment
                            FillTextField(V, TextDataBand, DataSetNames.First, True)
                            TextDataBand.Name = V.FieldValue.ToString & "GroupHeaderBandText" & GroupLevelIndex.ToString
                            TextDataBand.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)

                            MainGroupHeaderBand.Components.Add(TextDataBand)
                        Else
                            'No Action


                        End If
                    End If
                Next
                ' Group header bands are added to the page in UsedGroupBandList order, ahead of
                ' the data band that GenerateReport adds next.
                Page.Components.Add(MainGroupHeaderBand)
            Next
        End Sub

        ''' <summary>
        ''' Fills the fixed left block of a group header: the group's field from 0 to 5.8 and the
        ''' count from 5.8 to 6.6. The count uses the single cell whose FieldValue is EmployeeName.
        ''' Single throws if there is no such cell or more than one, and FillTextField then needs
        ''' that cell's SummaryType to have a value.
        ''' </summary>
        Private Sub FillFixedGroupTexts(ByRef GroupHeaderBand As StiGroupHeaderBand,
                                        ByRef GroupBand As GroupBand,
                                        ByVal GroupLevelIndex As Integer)
            Dim TextGroupBand As StiText
            Dim TextGroupBandCount As StiText

            'title text
            TextGroupBand = New StiText(New RectangleD(0, 0, ReclamSize(5.8), GroupHeight))
            FillGroupBandTextField(GroupBand, TextGroupBand, DataSetNames.First)
            TextGroupBand.Name = GroupBand.FieldType.ToString & "GroupHeaderBandTitleText" & GroupLevelIndex.ToString
            TextGroupBand.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)
            TextGroupBand.HorAlignment = StiTextHorAlignment.Left
            GroupHeaderBand.Components.Add(TextGroupBand)

            'filling summary texts
            TextGroupBandCount = New StiText(New RectangleD(ReclamSize(5.8), 0, ReclamSize(0.8), GroupHeight))
            FillTextField((From x As RunTimeDataCell In DataCellList Where x.FieldValue = ReportProcessingMethod.FieldName.EmployeeName).Single,
                          TextGroupBandCount, DataSetNames.First, True)
            TextGroupBandCount.Name = GroupBand.FieldType.ToString & "GroupHeaderBandCountTitleText" & GroupLevelIndex.ToString
            TextGroupBandCount.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)
            ' Centering is set after FillTextField, so the count stays centered even when its
            ' summary type is not Count.
            TextGroupBandCount.HorAlignment = StiTextHorAlignment.Center
            GroupHeaderBand.Components.Add(TextGroupBandCount)
        End Sub


        ''' <summary>
        ''' The data band reads the first data set name. Only the detailed view gives it a height
        ''' and per-row texts. In the summarized view it is added empty, so rows appear only through
        ''' group and footer aggregates, though it is still sorted.
        ''' </summary>
        Private Sub CreateDataBand(ByRef Page As StiPage)
            Dim MainDataBand As New StiDataBand
            MainDataBand.DataSourceName = DataSetNames.First
            MainDataBand.Name = "MainDataBand"
            Dim ReportView As ReportType = GetReportView(FilterCriteiraObj)
            If ReportView = ReportType.Detailed Then
                MainDataBand.Height = DataCellHight
                CreateTextsInDataBand(MainDataBand)
            End If
            ApplySortingOptionInDataBand(MainDataBand)
            Page.Components.Add(MainDataBand)
        End Sub

        ''' <summary>
        ''' Collects each cell's sort field for the chosen sort option into SortingString, in
        ''' DataCellList order, then applies it; cells returning an empty sort field are skipped.
        ''' SortingString is only appended to, so earlier entries stay unless ClearSortingString
        ''' runs first.
        ''' </summary>
        Private Sub ApplySortingOptionInDataBand(ByRef MainDataBand As StiDataBand)
            Dim ReportSortType As Nullable(Of ReportSortingOption) = GetSortByOption(FilterCriteiraObj)
            Dim OrderByExpression As System.Linq.Expressions.Expression = Nothing
            For Each Cell As RunTimeDataCell In DataCellList
                If Not String.IsNullOrEmpty(Cell.GetSortOrder(ReportSortType)) Then
                    AddFieldToSortingString(Cell.GetSortOrder(ReportSortType))
                End If
            Next
            ApplySortingArray(MainDataBand)
        End Sub

        ''' <summary>
        ''' Builds a pipe-separated list of direction and field pairs, ignoring null or empty names.
        ''' The repeat check only compares against a string holding that one pair. Starting from
        ''' "ASC|Code", adding Code leaves it unchanged and adding Name gives "ASC|Code|ASC|Name";
        ''' adding Code after that appends a third pair.
        ''' </summary>
        Public Sub AddFieldToSortingString(ByVal FieldName As String)
            If String.IsNullOrEmpty(SortingString) Then
                If Not String.IsNullOrEmpty(FieldName) Then
                    SortingString = "ASC|" & FieldName.ToString
                End If
            Else
                If Not String.IsNullOrEmpty(FieldName) Then
                    Dim Arr As String = "ASC|" & FieldName.ToString
                    If SortingString <> Arr Then
                        SortingString = SortingString & "|ASC|" & FieldName.ToString
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Splitting on the pipe turns "ASC|Code|ASC|Name" into the array ASC, Code, ASC, Name, the
        ''' alternating direction and column form that the band's Sort takes. With an empty list,
        ''' the band's Sort is left as it was.
        ''' </summary>
        Public Sub ApplySortingArray(ByRef DataBand As StiDataBand)
            If Not String.IsNullOrEmpty(SortingString) Then
                DataBand.Sort = SortingString.Split("|"c)

            End If
        End Sub

        ''' <summary>
        ''' Resets the accumulated sort list, so the next AddFieldToSortingString call starts a new
        ''' one.
        ''' </summary>
        Public Sub ClearSortingString()
            SortingString = Nothing
        End Sub

        ''' <summary>
        ''' Places one control per cell from left to right starting at x 0, each as wide as its
        ''' cell. StiText cells get a text and StiCheckBox cells get a check box. A cell with any
        ''' other ComponentID gets no control and no width, so the later columns shift left.
        ''' </summary>
        Private Sub CreateTextsInDataBand(ByRef MainDataBand As StiDataBand)
            Dim PosX As Double = 0
            Dim ReportView As ReportType = GetReportView(FilterCriteiraObj)

            If ReportView = ReportType.Detailed Then
                For Each C As RunTimeDataCell In DataCellList
                    Select Case C.ComponentID
                        Case StiComponentId.StiText
                            Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), DataCellHight))
                            PosX += TextDataBand.Width
                            ' This is a non-summary call, so the text is bound to the row's field
                            ' value rather than to an aggregate.
                            FillTextField(C, TextDataBand, DataSetNames.First, False)
                            TextDataBand.Name = C.FieldValue.ToString & "DataText"
                            TextDataBand.ComponentStyle = DataCellStyle
                            TextDataBand.HorAlignment = C.HorAlignment

                            MainDataBand.Components.Add(TextDataBand)
                        Case StiComponentId.StiCheckBox
                            Dim CheckBoxDataBand As New StiCheckBox(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), DataCellHight))
                            PosX += CheckBoxDataBand.Width
                            CheckBoxDataBand.CheckStyleForFalse = StiCheckStyle.Cross
                            CheckBoxDataBand.CheckStyleForTrue = StiCheckStyle.Check
                            ' The check box is bound to the row's field and shows a check when
                            ' true and a cross when false.
                            CheckBoxDataBand.Checked.Value = "{" & DataSetNames.First & "." & C.FieldValue.ToString & "}"
                            CheckBoxDataBand.Name = C.FieldValue.ToString & "DataCheckBox"
                            CheckBoxDataBand.ComponentStyle = DataCellStyle

                            MainDataBand.Components.Add(CheckBoxDataBand)
                    End Select
                Next
            Else
                ' Outside the detailed view, only cells with a summary are placed, packed together
                ' in the same way.
                For Each C As RunTimeDataCell In DataCellList
                    If C.HaveSummary Then
                        Select Case C.ComponentID
                            Case StiComponentId.StiText
                                Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), DataCellHight))
                                PosX += TextDataBand.Width
                                FillTextField(C, TextDataBand, DataSetNames.First, False)
                                TextDataBand.Name = C.FieldValue.ToString & "DataText"
                                TextDataBand.ComponentStyle = DataCellStyle
                                TextDataBand.HorAlignment = C.HorAlignment

                                MainDataBand.Components.Add(TextDataBand)
                            Case StiComponentId.StiCheckBox
                                Dim CheckBoxDataBand As New StiCheckBox(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), DataCellHight))
                                PosX += CheckBoxDataBand.Width
                                CheckBoxDataBand.CheckStyleForFalse = StiCheckStyle.Cross
                                CheckBoxDataBand.CheckStyleForTrue = StiCheckStyle.Check
                                CheckBoxDataBand.Checked.Value = "{" & DataSetNames.First & "." & C.FieldValue.ToString & "}"
                                CheckBoxDataBand.Name = C.FieldValue.ToString & "DataCheckBox"
                                CheckBoxDataBand.ComponentStyle = DataCellStyle

                                MainDataBand.Components.Add(CheckBoxDataBand)
                        End Select
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Adds one group footer band per used group band, in the same order and with the same
        ''' level index and style as the headers. No texts are added to these footers.
        ''' </summary>
        Private Sub CreateGroupFooterBand(ByRef Page As StiPage)

            Dim PosX As Double = 0
            Dim GroupLevelIndex As Integer = 0
            For Each GroupBand As GroupBand In UsedGroupBandList
                '
                'Create Band
                '
                Dim MainGroupFooterBand As New StiGroupFooterBand
                GroupLevelIndex += 1
                MainGroupFooterBand.ComponentStyle = String.Format(GroupLevelStyle, GroupLevelIndex)
                MainGroupFooterBand.Name = GroupBand.FieldType.ToString & "GroupFooterBand"
                Page.Components.Add(MainGroupFooterBand)
            Next
        End Sub


        ''' <summary>
        ''' The grand total footer is always added, but its texts are built only when at least one
        ''' cell has a summary with a SummaryType set.
        ''' </summary>
        Private Sub CreateFooterBand(ByRef Page As StiPage)

            Dim MainFooterBand As New StiFooterBand
            MainFooterBand.Height = FooterHight
            MainFooterBand.Name = "MainFooterBand"
            Page.Components.Add(MainFooterBand)
            If DataCellList.Any(Function(x) x.HaveSummary = True And x.SummaryType.HasValue) Then
                CreateTextsInFooterBand(MainFooterBand)
            End If

        End Sub

        ''' <summary>
        ''' Writes the fixed Grand Total and count block over 0 to 6.6, then the per-column totals
        ''' from x 6.6. Placement follows the group header rules: summary cells get their aggregate,
        ''' and the detailed view keeps empty spacers for other columns. The summarized view skips
        ''' those columns without using any width.
        ''' </summary>
        Private Sub CreateTextsInFooterBand(ByRef MainFooterBand As StiFooterBand)
            FillFixedFooterTexts(MainFooterBand)

            Dim PosX As Decimal = ReclamSize(6.6)
            For Each C As RunTimeDataCell In VariableDataCellList
                If C.HaveSummary And C.SummaryType.HasValue Then
                    'Create Text
                    Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), FooterHight))
                    PosX += ReclamSize(C.GetCellSize.Width)
                    TextDataBand.HorAlignment = C.HorAlignment
                    FillTextField(C, TextDataBand, DataSetNames.First, True)
                    TextDataBand.Name = C.FieldValue.ToString & "FooterText"
                    ' TotalStyle is formatted with PosX, which at this point already includes this
                    ' cell's width.
                    TextDataBand.ComponentStyle = String.Format(TotalStyle, PosX)

                    MainFooterBand.Components.Add(TextDataBand)

                Else
                    Dim ReportView As ReportType = GetReportView(FilterCriteiraObj)
                    If ReportView = ReportType.Detailed Then
                        'Create Text
                        Dim TextDataBand As New StiText(New RectangleD(PosX, 0, ReclamSize(C.GetCellSize.Width), FooterHight))
                        PosX += ReclamSize(C.GetCellSize.Width)
                        TextDataBand.Name = C.FieldValue.ToString & "FooterText"
                        TextDataBand.ComponentStyle = String.Format(TotalStyle, PosX)

                        MainFooterBand.Components.Add(TextDataBand)
                    End If
                End If
            Next
        End Sub

        ''' <summary>
        ''' Fills the left block of the grand total row: a fixed Grand Total title from 0 to 5.8,
        ''' and from 5.8 to 6.6 the aggregate of the single EmployeeName cell. It has the same
        ''' Single and SummaryType requirements as the group header count.
        ''' </summary>
        Private Sub FillFixedFooterTexts(ByRef MainFooterBand As StiFooterBand)
            Dim TextFooterBand As StiText
            Dim TextFooterBandCount As StiText

            'title text
            TextFooterBand = New StiText(New RectangleD(0, 0, ReclamSize(5.8), FooterHight))
            TextFooterBand.Text = "Grand Total"
            TextFooterBand.HorAlignment = StiTextHorAlignment.Left
            TextFooterBand.DockStyle = StiDockStyle.None
            TextFooterBand.Name = "GrandTotalFooterCellText"
            TextFooterBand.ComponentStyle = TotalStyle
            MainFooterBand.Components.Add(TextFooterBand)

            'filling summary texts
            TextFooterBandCount = New StiText(New RectangleD(ReclamSize(5.8), 0, ReclamSize(0.8), FooterHight))
            FillTextField((From x As RunTimeDataCell In DataCellList Where x.FieldValue = ReportProcessingMethod.FieldName.EmployeeName).Single,
                          TextFooterBandCount, DataSetNames.First, True)
            TextFooterBandCount.HorAlignment = StiTextHorAlignment.Center
            TextFooterBandCount.DockStyle = StiDockStyle.None
            TextFooterBandCount.Name = "CountFooterCellText"
            TextFooterBandCount.ComponentStyle = TotalStyle
            MainFooterBand.Components.Add(TextFooterBandCount)

        End Sub

        ''' <summary>
        ''' The condition is the field the group band chooses for the current sort-by-group option,
        ''' wrapped as an expression on the first data set. For a BankBranchGroupBand with the Name
        ''' option on data set D, it is {D.BankBranchName}, so a new group starts when that value
        ''' changes between rows.
        ''' </summary>
        Private Sub AddGroupCondition(ByRef GroupHeaderBand As StiGroupHeaderBand,
                                      ByRef GroupBand As GroupBand,
                                      ByVal DataSetName As String)
            GroupHeaderBand.Condition = New StiGroupConditionExpression("{" & DataSetNames.First & "." & GroupBand.GetGroupCondition(GetSortGroupByOption(FilterCriteiraObj)).ToString & "}")
        End Sub

        ''' <summary>
        ''' Binds the group title to the group band's display field. PropertyCode titles start flush
        ''' left, while Level1Unit and any other type get a short run of leading spaces. Level2Unit
        ''' and Level3Unit get longer runs, so deeper unit levels appear further indented.
        ''' </summary>
        Private Sub FillGroupBandTextField(ByRef GroupBand As GroupBand,
                                           ByRef TextControl As StiText,
                                           ByVal DataSetName As String)
            If GroupBand.FieldType = ReportProcessingMethod.FieldType.PropertyCode Then
                TextControl.Text = "{" & DataSetNames.First & "." & GroupBand.FieldName.ToString & "}"
            ElseIf GroupBand.FieldType = ReportProcessingMethod.FieldType.Level1Unit Then
                TextControl.Text = "       {" & DataSetNames.First & "." & GroupBand.FieldName.ToString & "}"
            ElseIf GroupBand.FieldType = ReportProcessingMethod.FieldType.Level2Unit Then
                TextControl.Text = "                    {" & DataSetNames.First & "." & GroupBand.FieldName.ToString & "}"
            ElseIf GroupBand.FieldType = ReportProcessingMethod.FieldType.Level3Unit Then
                TextControl.Text = "                              {" & DataSetNames.First & "." & GroupBand.FieldName.ToString & "}"
            Else
                TextControl.Text = "       {" & DataSetNames.First & "." & GroupBand.FieldName.ToString & "}"
            End If
        End Sub


        ''' <summary>
        ''' Builds the expression shown in a cell. With Summary set, Count becomes Count(), and any
        ''' other type wraps the field, for example Sum(D.Salary); without Summary it is just
        ''' D.Salary. Field and unmatched format types give {D.Salary}, and Format also adds a
        ''' custom format from FormatString. Expression embeds it in Format, so FormatString N2
        ''' gives {Format("{0:N2}",Sum(D.Salary))}. With Summary set, SummaryType must have a value,
        ''' or reading it throws.
        ''' </summary>
        Private Sub FillTextField(ByRef Cell As RunTimeDataCell,
                                  ByRef TextControl As StiText,
                                  ByVal DataSetName As String,
                                  ByVal Summary As Boolean)
            Dim StringValue As String

            'Summary cases
            If Summary Then
                If Cell.SummaryType.Value = StiGroupSummaryType.Count Then
                    ' Callers that set HorAlignment before this call have it overridden here for
                    ' Count summaries.
                    TextControl.HorAlignment = StiTextHorAlignment.Center
                    StringValue = Cell.SummaryType.Value.ToString & "()"
                Else
                    StringValue = Cell.SummaryType.Value.ToString & "(" & DataSetNames.First & "." & Cell.FieldValue.ToString & ")"
                End If
            Else
                StringValue = DataSetNames.First & "." & Cell.FieldValue.ToString
            End If

            Select Case Cell.FormatCellType
                Case ReportProcessingMethod.FormatCellTypeEnum.Field
                    TextControl.Text.Value = "{" & StringValue & "}"

                Case ReportProcessingMethod.FormatCellTypeEnum.Format
                    TextControl.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(Cell.FormatString)
                    TextControl.Text.Value = "{" & StringValue & "}"

                Case ReportProcessingMethod.FormatCellTypeEnum.Expression
                    TextControl.Text.Value = "{Format(""{0:" & Cell.FormatString & "}"","
                    TextControl.Text.Value &= StringValue & ")}"

                ' MathExpression treats FormatString as a field name on the first data set and
                ' uses that bound expression as the custom format, while the text still shows the
                ' cell's own value.
                Case ReportProcessingMethod.FormatCellTypeEnum.MathExpression
                    Dim FormatString As String
                    FormatString = "{" & DataSetNames(0) & "." & Cell.FormatString & "}"
                    TextControl.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(FormatString)
                    TextControl.Text.Value = "{" & StringValue & "}"
                Case Else
                    TextControl.Text.Value = "{" & StringValue & "}"

            End Select
        End Sub

        ''' <summary>
        ''' Returns its argument unchanged, so every size passed through it is used as given. It is
        ''' the one place that would rescale all of those sizes at once.
        ''' </summary>
        Private Function ReclamSize(ByVal Value As Decimal) As Decimal
            Return Value
        End Function

        ''' <summary>
        ''' Drives the whole build. Currency decimals and the dynamic fields and group bands are
        ''' prepared before GetReport, which reads TotalWidth, and before any band method reads
        ''' DataCellList or UsedGroupBandList. The report is then named, given variable values,
        ''' styles and data, and synchronized. Only after that are the bands added, in page order:
        ''' header, group headers, data, group footers, footer.
        ''' </summary>
        Public Overrides Function GenerateReport() As StiReport
            BaseRunTimeDataCell.CurrencyDecimals = MasterCurrency.CurrencyDecimals
            PrepareDynamicFieldsAndGroupBands()

            Dim MyReport As StiReport = GetReport()
            Dim Page As StiPage = MyReport.Pages(0)


            ' Only the Payroll, HR and TK modes rename the report; any other mode keeps the
            ' template's name.
            If FilterMode = FilterModeEnum.Payroll Then
                MyReport.ReportName = "MonthlyParollFS"
                MyReport.ReportAlias = "MonthlyParollFS"
            ElseIf FilterMode = FilterModeEnum.HR Or FilterMode = FilterModeEnum.TK Then
                MyReport.ReportName = "EmployeeList"
                MyReport.ReportAlias = "EmployeeList"

            End If

            ' Only variables already defined in the loaded template receive values; other keys
            ' from GetVariables are ignored.
            For Each Arr As KeyValuePair(Of String, Object) In GetVariables()
                If MyReport.Dictionary.Variables.Contains(Arr.Key) Then
                    MyReport.Dictionary.Variables(Arr.Key).ValueObject = Arr.Value
                End If
            Next

            'report style

            If IsPrintOptionSelected(FilterCriteiraObj, PrintOptions.PrintInColors) Then
                ' Existing styles are cleared before the color or black-and-white set is loaded,
                ' so only the chosen set's styles remain.
                MyReport.Styles.Clear()
                MyReport.Styles.Load(Raldano.Bayan.Reports.Functions.GetReportStyleColor())
            Else
                MyReport.Styles.Clear()
                MyReport.Styles.Load(Raldano.Bayan.Reports.Functions.GetReportStyleBlackAndWhite())
            End If
            SetBehavior(GetGroupByOption(FilterCriteiraObj))

            For Each DataList As System.Collections.IEnumerable In DatasourceList
                ' Each data source is registered under the class name of its first generic
                ' argument, so a List(Of T) is known by T's name. A source with no generic
                ' argument makes the index lookup throw.
                MyReport.RegData(DataList.GetType.GetGenericArguments()(0).Name, DataList)
            Next
            ' Synchronize brings the dictionary's data sources in line with the data just
            ' registered, before the bands that refer to them are built.
            MyReport.Dictionary.Synchronize()
            '
            'Create Bands
            '
            CreateHeaderBand(Page)
            CreateGroupHeaderBand(Page)
            CreateDataBand(Page)
            CreateGroupFooterBand(Page)
            CreateFooterBand(Page)

            Return MyReport
        End Function
    End Class


End Namespace
