' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Custom/ProcessingMethod/Base/BaseCustomizedCrossTabReportProcessingMethod.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.Reports.Custom.ProcessingMethod
Imports Stimulsoft.Report
Imports Raldano.Bayan.Base.Core
Imports Raldano.Bayan.Reports.ReportHelpers
Imports Stimulsoft.Report.Components
Imports Stimulsoft.Report.CrossTab
Imports Stimulsoft.Base.Drawing

Namespace Bayan.Business.Reports.Custom.ProcessingMethod.Base

    ''' <summary>
    ''' Builds one Switch expression per cross-tab row so that a single template can show whichever
    ''' grouping the data carries. For row i+1, each group tab deep enough maps to the tab shown at
    ''' that row, while shallower tabs and detail tabs map to an empty string. The expressions are
    ''' written into the row's title, value, display value and total.
    ''' </summary>
    Public MustInherit Class BaseCustomizedCrossTabReportProcessingMethod
        Inherits BaseCustomProcessingMethod

#Region "Properties"

        '---------------------------------------------------------------------------------------------------------------------
        ' Properties
        '---------------------------------------------------------------------------------------------------------------------
        Friend Property UsedGroupTabs() As New List(Of UsedGroupTab)

        Friend Property GroupTabs() As New List(Of GroupTab)

        Friend Property DetailTabs() As New List(Of DetailTab)

        Friend Property GroupDetailTabs() As New List(Of GroupDetailTab)

        Public CorssTabSummaryFieldValues As List(Of String())

#End Region

#Region "Components Declration"

        ''' <summary>
        ''' Default property, so Me(n) returns row n (1-based, e.g. CrossTab1_Row2). The last
        ''' component found is cached with its index and looked up again only when a different index
        ''' is requested.
        ''' </summary>
        Default Friend ReadOnly Property CrossTabRow(ByVal ComponentIndex As Integer) As StiCrossRow
            Get

                If Not _CrossTabRowIndex.HasValue OrElse _CrossTabRowIndex.Value <> ComponentIndex Then
                    _CrossTabRowIndex = ComponentIndex
                    _CrossTabRow = DirectCast(GetCrossTabComponent(ComponentIndex, CrossTabComponentType.CrossTabRow), StiCrossRow)
                End If

                Return _CrossTabRow

            End Get
        End Property
        Private _CrossTabRow As StiCrossRow
        Private _CrossTabRowIndex As Nullable(Of Integer)

        ''' <summary>
        ''' Same single-entry cache for the title cell, named &lt;id&gt;_Row{n}_Title.
        ''' </summary>
        Public ReadOnly Property CrossTabTitleRow(ByVal ComponentIndex As Integer) As StiText
            Get

                If Not _CrossTabTitleRowIndex.HasValue OrElse _CrossTabTitleRowIndex.Value <> ComponentIndex Then
                    _CrossTabTitleRowIndex = ComponentIndex
                    _CrossTabTitleRow = DirectCast(GetCrossTabComponent(ComponentIndex, CrossTabComponentType.CrossTabTitleRow), StiText)
                End If

                Return _CrossTabTitleRow

            End Get
        End Property
        Private _CrossTabTitleRow As StiText
        Private _CrossTabTitleRowIndex As Nullable(Of Integer)

        ''' <summary>
        ''' Same single-entry cache for the total cell, named &lt;id&gt;_RowTotal{n}.
        ''' </summary>
        Public ReadOnly Property CrossTabRowTotal(ByVal ComponentIndex As Integer) As StiCrossRowTotal
            Get

                If Not _CrossTabRowTotalIndex.HasValue OrElse _CrossTabRowTotalIndex.Value <> ComponentIndex Then
                    _CrossTabRowTotalIndex = ComponentIndex
                    _CrossTabRowTotal = DirectCast(GetCrossTabComponent(ComponentIndex, CrossTabComponentType.CrossTabRowTotal), StiCrossRowTotal)
                End If

                Return _CrossTabRowTotal

            End Get
        End Property
        Private _CrossTabRowTotal As StiCrossRowTotal
        Private _CrossTabRowTotalIndex As Nullable(Of Integer)

#End Region

#Region "Code for all corsstab reports"

        ''' <summary>
        ''' Fills the pattern for the component kind with the index and returns whatever
        ''' GetComponentByName yields, including Nothing. For example, CrossTab1 with index 2 as a
        ''' title gives CrossTab1_Row2_Title.
        ''' </summary>
        Private Function GetCrossTabComponent(ByVal ComponentIndex As Integer, ByVal CrossTabComponentType As CrossTabComponentType) As Object
            Dim ComponentRecName As String = CorssTabID + "_Row"
            Select Case CrossTabComponentType
                Case CrossTabComponentType.CrossTabRow : ComponentRecName = CorssTabID + "_Row{0}"
                Case CrossTabComponentType.CrossTabTitleRow : ComponentRecName = CorssTabID + "_Row{0}_Title"
                Case CrossTabComponentType.CrossTabRowTotal : ComponentRecName = CorssTabID + "_RowTotal{0}"
            End Select
            ComponentRecName = String.Format(ComponentRecName, ComponentIndex)
            Return Report.GetComponentByName(ComponentRecName)
        End Function

#End Region

#Region "Code for Single corsstab reports"

        ''' <summary>
        ''' This is N in the loops below: the number of group tabs, which is also the number of rows
        ''' that get filled.
        ''' </summary>
        Private ReadOnly Property MaxGroupIndex() As Integer
            Get
                Return GroupTabs.Count
            End Get
        End Property

        Private ReadOnly Property MaxGroupDetailIndex() As Integer
            Get
                Return GroupDetailTabs.Count
            End Get
        End Property

#End Region

        ''' <summary>
        ''' Makes Complie take the cross-tab path.
        ''' </summary>
        Public Overrides ReadOnly Property ReportType() As BaseProcessingMethod.ReportTypeEnum
            Get
                Return BaseProcessingMethod.ReportTypeEnum.CrossTab
            End Get
        End Property

        Public Sub New(ByRef CorssTabSummaryFieldValuesParameter As List(Of String()))
            CorssTabSummaryFieldValues = CorssTabSummaryFieldValuesParameter
        End Sub

        ''' <summary>
        ''' SetComponents must run first, because the row loop reads GroupTabs and GroupDetailTabs.
        ''' Worked case with three group tabs T0, T1, T2: row 1 maps T2 to T0's title and maps T1
        ''' and T0 to empty; row 2 maps T2 to T1, T1 to T0 and T0 to empty; row 3 maps T2, T1 and T0
        ''' to themselves. The last row always shows the grouped tab itself, and earlier rows show
        ''' the tabs before it.
        ''' </summary>
        Public Overrides Sub SetCorssTabComponents()
            'Set all report's componetnts
            SetComponents()

            'Disable Cross Tab Title
            DisableCrossTabTitle()

            'Set Summaries
            SetCrossSummaries()

            ' i is the zero-based row, and the text built for it goes into component i+1.
            Dim i As Integer

            'Loop for Group
            For i = 0 To MaxGroupIndex - 1

                'Clear Conditions
                Dim GroupTitleCondition As String = Nothing
                ' The four expressions are built case for case in parallel, so the same test sits
                ' at the same position in each.
                Dim GroupValueCondition As String = Nothing
                Dim GroupDisplayValueCondition As String = Nothing
                Dim GroupTotalCondition As String = Nothing

                'Initilize Switch Conditions
                SetNewSwitchCondition(GroupTitleCondition)
                SetNewSwitchCondition(GroupValueCondition)
                SetNewSwitchCondition(GroupDisplayValueCondition)
                SetNewSwitchCondition(GroupTotalCondition)

                Dim j As Integer
                ' First pass: for j from N down to N-i, the test uses tab j-1 and the value comes
                ' from tab i-N+j. The deepest tab therefore maps to tab i, and each shallower tab
                ' maps to the tab before that.
                For j = MaxGroupIndex To (MaxGroupIndex - i) Step -1

                    ' A separator goes before every case except the first. The flag was cleared at
                    ' the end of the previous row and is set again after each case.
                    If IsThereNewCondition() Then
                        'Add new line to conditions
                        AddNewLineCondition(GroupTitleCondition)
                        AddNewLineCondition(GroupValueCondition)
                        AddNewLineCondition(GroupDisplayValueCondition)
                        AddNewLineCondition(GroupTotalCondition)
                    End If
                    NewConditionIsHandled()

                    'add title
                    AddTitleCondition(GroupTabs, GroupTitleCondition, j, i)

                    ' Add Footer Value 
                    AddValueCondition(GroupTabs, GroupValueCondition, j, i)

                    ' Add Display Value 
                    AddDisplayValueCondition(GroupTabs, GroupDisplayValueCondition, j, i)

                    ' Add Footer Total 
                    AddTotalCondition(GroupTabs, GroupTotalCondition, j, i)

                    'Inform that, There is new condition
                    InformThereIsNewCondition()
                Next

                ' Second pass: the remaining shallower tabs, j from N-i-2 down to 0, get empty
                ' values. For the last row (i = N-1) the start is -1, so the loop does not run.
                For j = MaxGroupIndex - i - 2 To 0 Step -1

                    If IsThereNewCondition() Then
                        'Add new line to conditions
                        AddNewLineCondition(GroupTitleCondition)
                        AddNewLineCondition(GroupValueCondition)
                        AddNewLineCondition(GroupDisplayValueCondition)
                        AddNewLineCondition(GroupTotalCondition)
                    End If
                    NewConditionIsHandled()

                    ' add title
                    AddEmptyCondition(GroupTabs, GroupTitleCondition, j)

                    ' Add Footer Value 
                    AddEmptyCondition(GroupTabs, GroupValueCondition, j)

                    ' Add Display Value 
                    AddEmptyCondition(GroupTabs, GroupDisplayValueCondition, j)

                    ' Add Footer Total
                    AddEmptyCondition(GroupTabs, GroupTotalCondition, j)

                    'Inform that, There is new condition
                    InformThereIsNewCondition()
                Next

                ' Detail tabs always map to an empty value.
                For j = 0 To MaxGroupDetailIndex - 1

                    If IsThereNewCondition() Then
                        'Add new line to conditions
                        AddNewLineCondition(GroupTitleCondition)
                        AddNewLineCondition(GroupValueCondition)
                        AddNewLineCondition(GroupDisplayValueCondition)
                        AddNewLineCondition(GroupTotalCondition)
                    End If
                    NewConditionIsHandled()

                    ' add title
                    AddEmptyCondition(GroupDetailTabs, GroupTitleCondition, j)

                    ' Add Footer Value 
                    AddEmptyCondition(GroupDetailTabs, GroupValueCondition, j)

                    ' Add Display Value 
                    AddEmptyCondition(GroupDetailTabs, GroupDisplayValueCondition, j)

                    ' Add Footer Total
                    AddEmptyCondition(GroupDetailTabs, GroupTotalCondition, j)

                    'Inform that, There is new condition
                    InformThereIsNewCondition()
                Next

                'End Switch Conditions
                NewConditionIsHandled()
                ' Clearing the flag first keeps a leading separator out of the next row's first
                ' case.
                EndSwitchCondition(GroupTitleCondition)
                EndSwitchCondition(GroupValueCondition)
                EndSwitchCondition(GroupDisplayValueCondition)
                EndSwitchCondition(GroupTotalCondition)

                'Set conditions
                CrossTabTitleRow(i + 1).Text.Value = GroupTitleCondition
                ' The value and display value are written through StiExpression. A row component
                ' absent from the template makes these lines throw.
                DirectCast(CrossTabRow(i + 1).Value, StiExpression).Value = GroupValueCondition
                DirectCast(CrossTabRow(i + 1).DisplayValue, StiExpression).Value = GroupDisplayValueCondition
                CrossTabRowTotal(i + 1).Text.Value = GroupTotalCondition

            Next

        End Sub

        Friend ShowTotalInDetail As Boolean = True

        Private Sub SetMultiCondition(ByRef Component As Object, ByVal Condition As String)
            Dim MultiCondition As New Stimulsoft.Report.Components.StiMultiCondition()
            MultiCondition.Enabled = False
            MultiCondition.BorderSides = 0
            MultiCondition.Filters = New StiFiltersCollection()
            MultiCondition.Filters.Add(New StiFilter("GroupBy = GroupBy"))
            Component.Conditions.add(MultiCondition)
        End Sub

        ''' <summary>
        ''' Both titles are always disabled, so each name must exist in the template or the call
        ''' throws.
        ''' </summary>
        Private Sub DisableCrossTabTitle()
            ' Disable Left Title and Right Title if there is data
            Report.GetComponentByName(CorssTabID + "_LeftTitle").Enabled = False
            Report.GetComponentByName(CorssTabID + "_RightTitle").Enabled = False
        End Sub

        ''' <summary>
        ''' Writes each summary definition into _Sum1, _Sum2, ... of this cross tab. Fields and
        ''' column-based formats are qualified by MainDataSourceName, so Complie must have set it
        ''' first.
        ''' </summary>
        Private Sub SetCrossSummaries()
            Dim SumName As String
            Dim SumText As String
            Dim CurrentStiCrossSummary As StiCrossSummary

            ' Kind codes are read from entry index 2. Any kind other than these two is treated as
            ' a format taken from a data column.
            Const DatetimeOpration As Integer = 1
            Const StaticString As Integer = 3

            For i As Integer = 0 To CorssTabSummaryFieldValues.Count - 1

                ' Get current Summary
                CurrentStiCrossSummary = DirectCast(Report.GetComponentByName(CorssTabID + "_Sum" + (i + 1).ToString), StiCrossSummary)

                ' Static entries keep the template's summary, and only the alignment below is
                ' applied to them.
                If CInt(CorssTabSummaryFieldValues(i)(2)) <> StaticString Then

                    ' Set Summary Type
                    CurrentStiCrossSummary.Summary = CType(CInt(CorssTabSummaryFieldValues(i)(1)), Stimulsoft.Report.CrossTab.Core.StiSummaryType)

                    'Set Field Name 
                    SumName = MainDataSourceName + "." + CorssTabSummaryFieldValues(i)(0)

                    ' For example, ("Amount", t, "1", "0.00") yields {Data.Amount} with a custom
                    ' 0.00 format. Kind 2 with "Fmt" at index 3 yields
                    ' {Format(Data.Fmt,Data.Amount)} with a general format.
                    If CInt(CorssTabSummaryFieldValues(i)(2)) = DatetimeOpration Then

                        'Set Format 
                        SumText = CorssTabSummaryFieldValues(i)(3)

                        'Set field format
                        CurrentStiCrossSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiCustomFormatService(SumText)

                        'Set Sum Value 
                        CurrentStiCrossSummary.Value.Value = "{" + SumName + "}"
                    Else


                        'Set Format 
                        SumText = MainDataSourceName + "." + CorssTabSummaryFieldValues(i)(3)

                        ' No Format 
                        CurrentStiCrossSummary.TextFormat = New Stimulsoft.Report.Components.TextFormats.StiGeneralFormatService()

                        'Set Sum Value 
                        CurrentStiCrossSummary.Value.Value = "{" + "Format(" + SumText + "," + SumName + ")" + "}"

                    End If

                End If

                'Set Text Align with Header
                CurrentStiCrossSummary.VertAlignment = StiVertAlignment.Center

            Next

        End Sub

#Region "Cross Tab Conditions"

        ''' <summary>
        ''' Overwrites whatever Condition held, so the Nothing initial values become the opening of
        ''' the expression.
        ''' </summary>
        Private Sub SetNewSwitchCondition(ByRef Condition As String)
            Condition = "{Switch( _" & vbCrLf
        End Sub
        ''' <summary>
        ''' Closes the argument list and the braces. The " _" pieces act as VB line continuations
        ''' inside the expression text.
        ''' </summary>
        Private Sub EndSwitchCondition(ByRef Condition As String)
            Condition += " _" & vbCrLf & ")}"
        End Sub

        ''' <summary>
        ''' Shared by the four expressions of one case: it is checked before the case, cleared, and
        ''' then set again after the case.
        ''' </summary>
        Private _NewConditionAdded As Boolean = False

        Private Function IsThereNewCondition() As Boolean
            Return _NewConditionAdded
        End Function
        Private Sub InformThereIsNewCondition()
            _NewConditionAdded = True
        End Sub
        Private Sub NewConditionIsHandled()
            _NewConditionAdded = False
        End Sub
        ''' <summary>
        ''' A Nothing string is skipped, so a string that was never opened stays Nothing.
        ''' </summary>
        Private Sub AddNewLineCondition(ByRef Condition As String)
            If Condition Is Nothing Then
                Return
            End If
            Condition += ", _" & vbCrLf
        End Sub

        ''' <summary>
        ''' Components is late-bound so that both List(Of GroupTab) and List(Of GroupDetailTab) can
        ''' be passed in.
        ''' </summary>
        Private Sub AddEmptyCondition(ByRef Components As Object, _
                                ByRef Condition As String, _
                                ByVal Level As Integer)

            ' Places two quote characters in the generated text, which is an empty string literal
            ' in the expression.
            Dim emptyValue As String = """"""

            ' The property check comes first because GroupDetailTab has no UsedVeriable and late
            ' binding to it would throw. OrElse keeps the second test from running in that case.
            If Components(Level).GetType().GetProperty("UsedVeriable") Is Nothing OrElse Components(Level).UsedVeriable Is Nothing Then
                Condition += "GroupBy = """ + Components(Level).FieldType.ToString + """ , " + emptyValue
            Else
                Condition = Condition + Components(Level).UsedVeriable + " = True  , " + emptyValue
            End If

        End Sub

        ''' <summary>
        ''' Level is j and index is the row i. The test comes from tab j-1 and the title from tab
        ''' i-N+j, so N=3, i=1, j=3 tests T2 and shows T1's title.
        ''' </summary>
        Private Sub AddTitleCondition(ByRef Components As Object, _
                                ByRef Condition As String, _
                                ByVal Level As Integer, _
                                ByVal index As Integer)

            Dim TitleValue As Object = """" + Components(index - MaxGroupIndex + Level).TabTitle + """"


            ' There is no property check here, unlike in AddEmptyCondition, so only group tabs,
            ' which all carry UsedVeriable, may be passed in.
            If Components(Level - 1).UsedVeriable Is Nothing Then
                Condition = Condition + "GroupBy" + " = """ + Components(Level - 1).FieldType.ToString + """ ," + TitleValue
            Else
                Condition = Condition + Components(Level - 1).UsedVeriable + " = True  ," + TitleValue
            End If

        End Sub

        Private Sub AddValueCondition(ByRef Components As Object, _
                                ByRef Condition As String, _
                                ByVal Level As Integer, _
                                ByVal index As Integer)

            ' The value is the data column named by FieldValue and qualified by the main data
            ' source, e.g. Data.<FieldValue>. It is not a quoted literal, so it is evaluated per
            ' row.
            Dim ValueFieldName As String = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldValue.ToString()


            If Components(Level - 1).UsedVeriable Is Nothing Then
                Condition += "GroupBy = """ + Components(Level - 1).FieldType.ToString + """ ," + ValueFieldName
            Else
                Condition = Condition + Components(Level - 1).UsedVeriable + " = True  ," + ValueFieldName
            End If

        End Sub

        Private Sub AddDisplayValueCondition(ByRef Components As Object, _
                               ByRef Condition As String, _
                               ByVal Level As Integer, _
                               ByVal index As Integer)
            Dim FieldName As String

            If Components(Level - 1).UsedVeriable Is Nothing Then
                ' With alternate names, the choice of display column is left to the report's
                ' DisplayAlternateNames value at run time, e.g.
                ' iif(DisplayAlternateNames,Data.Alt,Data.Name).
                If Components(index - MaxGroupIndex + Level).UseAlternateNames Then
                    Dim FieldNameAlternate As String = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldNameAlternate.ToString
                    Dim FieldNameDefault As String = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldName.ToString

                    Condition += "GroupBy = """ + Components(Level - 1).FieldType.ToString + """ ,iif(DisplayAlternateNames," + FieldNameAlternate + "," + FieldNameDefault + ")"
                Else
                    FieldName = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldName.ToString
                    Condition += "GroupBy = """ + Components(Level - 1).FieldType.ToString + """ ," + FieldName
                End If
            Else

                If Components(index - MaxGroupIndex + Level).UseAlternateNames Then
                    Dim FieldNameAlternate As String = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldNameAlternate.ToString
                    Dim FieldNameDefault As String = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldName.ToString

                    Condition = Condition + Components(Level - 1).UsedVeriable + " = True  ,iif(" + "DisplayAlternateNames" + "," + FieldNameAlternate + "," + FieldNameDefault + ")"
                Else
                    FieldName = MainDataSourceName + "." + Components(index - MaxGroupIndex + Level).FieldName.ToString
                    Condition = Condition + Components(Level - 1).UsedVeriable + " = True  ," + FieldName
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same indexing as AddTitleCondition, but the quoted value is the tab's total caption.
        ''' </summary>
        Private Sub AddTotalCondition(ByRef Components As Object, _
                                ByRef Condition As String, _
                                ByVal Level As Integer, _
                                ByVal index As Integer)

            Dim TotalTitle As Object = """" + Components(index - MaxGroupIndex + Level).TotalTabTitle + """"

            If Components(Level - 1).UsedVeriable Is Nothing Then
                Condition = Condition + "GroupBy" + " = """ + Components(Level - 1).FieldType.ToString + """ ," + TotalTitle
            Else
                Condition = Condition + Components(Level - 1).UsedVeriable + " = True  ," + TotalTitle
            End If

        End Sub
#End Region

    End Class

End Namespace
