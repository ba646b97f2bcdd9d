' Fills a report's filter criteria with default selections before the report is shown.
' SetDefaultOptionsValue first sets the sort, grouping, option and print-option selectors, then
' visits each entry of the other-options list and writes a default Value wherever a data source is
' present. Multi-select values are kept as lists of integers or strings, and a single non-list
' value already present is folded into a new list before defaults are appended. Radio and checkbox
' entries are recognised by comparing their Description with lexicon text for an enum type name or
' a fixed key, so the Lexicon passed in must return the same text that was used when those options
' were built.
Imports Raldano.Bayan.Business
Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.Reports
Imports Raldano.Bayan.Business.ST
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Reports
Imports Stimulsoft.Report
Imports System.Data.Entity
Imports System.Reflection
Imports Raldano.Bayan.Resources
Imports System.Net
Imports Raldano.Core
Imports Stimulsoft.Base

Namespace Bayan.Business.Reports
Partial Public Module Helper

    ''' <summary>
    ''' Changes the selectors of FilterCriteiraObj in place and never replaces the object itself.
    ''' Lexicon is only used to produce the descriptions that identify entries in the other-options
    ''' list.
    ''' </summary>
    Public Sub SetDefaultOptionsValue(ByRef FilterCriteiraObj As FilterCriteira, Lexicon As Lexicon)

        If FilterCriteiraObj.SortGroupSelectionOption.DataSource IsNot Nothing Then
            FilterCriteiraObj.SortGroupSelectionOption.Value = 1
        End If

        If FilterCriteiraObj.SortingSelectionOption.DataSource IsNot Nothing Then
            ' The data source must hold at least one entry, because First() throws on an empty
            ' sequence. The first entry's Key becomes the default sort.
            FilterCriteiraObj.SortingSelectionOption.Value = FilterCriteiraObj.SortingSelectionOption.DataSource.First().Key
        End If

        If FilterCriteiraObj.OptionsSelection.DataSource IsNot Nothing AndAlso FilterCriteiraObj.OptionsSelection.DataSource.Count <> 0 Then

            ' Holds the multi-select result for both checks below. Once the first check has stored
            ' it in Value, the second check reads it back and extends it.
            Dim CheckedList As New List(Of Integer)

            ' Runs only when an entry with the Employees description is offered. When it runs,
            ' option 2 is added to whatever is already selected.
            If FilterCriteiraObj.OptionsSelection.DataSource.Exists(Function(item) item.Value = EmployeeOption.Employees.GetDescription) Then

                If FilterCriteiraObj.OptionsSelection.Value IsNot Nothing Then

                    ' Value may be a single integer or a list. A list is reused as the same
                    ' reference, so adding to it also changes the stored selection.
                    If CheckObjectIfList(FilterCriteiraObj.OptionsSelection.Value) Then
                        CheckedList = CType(FilterCriteiraObj.OptionsSelection.Value, List(Of Integer))
                    Else
                        CheckedList.Add(CInt(FilterCriteiraObj.OptionsSelection.Value))
                    End If

                    CheckedList.Add(2)
                    FilterCriteiraObj.OptionsSelection.Value = CheckedList
                Else
                    CheckedList.Add(2)
                    FilterCriteiraObj.OptionsSelection.Value = CheckedList
                End If
            End If

            ' Worked example: Value is 5 and both descriptions are offered. The first check gives
            ' [5, 2]; here Value is now a list, so CheckedList becomes that same list and 23 is
            ' appended, giving [5, 2, 23].
            If FilterCriteiraObj.OptionsSelection.DataSource.Exists(Function(item) item.Value = EmployeeSort.EmployeeNumber.GetDescription) Then

                If FilterCriteiraObj.OptionsSelection.Value IsNot Nothing Then

                    If CheckObjectIfList(FilterCriteiraObj.OptionsSelection.Value) Then
                        CheckedList = CType(FilterCriteiraObj.OptionsSelection.Value, List(Of Integer))
                    Else
                        CheckedList.Add(CInt(FilterCriteiraObj.OptionsSelection.Value))
                    End If

                    ' The Contains check keeps 23 from being added twice when a caller had already
                    ' selected it.
                    If CheckedList.Contains(23) = False Then
                        CheckedList.Add(23)
                        FilterCriteiraObj.OptionsSelection.Value = CheckedList
                    End If
                Else
                    CheckedList.Add(23)
                    FilterCriteiraObj.OptionsSelection.Value = CheckedList
                End If

            End If

        End If

        ' This print-option default applies only while a debugger is attached and the machine's
        ' host name matches one of the two names below. Normal runs leave PrintOptionsSelection
        ' untouched.
        If Debugger.IsAttached Then

            If Dns.GetHostName() = "workstation-a.example" Or Dns.GetHostName() = "workstation-b.example" Then

                If FilterCriteiraObj.PrintOptionsSelection.DataSource IsNot Nothing AndAlso FilterCriteiraObj.PrintOptionsSelection.DataSource.Count <> 0 Then

                    Dim CheckedList As New List(Of Integer)

                    ' The entry is matched by its integer value, not by a description, unlike the
                    ' option checks above.
                    If FilterCriteiraObj.PrintOptionsSelection.DataSource.Exists(Function(item) item.Value = CInt(PrintConditionnalFormatColumn.Yes)) Then

                        If FilterCriteiraObj.PrintOptionsSelection.Value IsNot Nothing Then

                            If CheckObjectIfList(FilterCriteiraObj.PrintOptionsSelection.Value) Then
                                CheckedList = CType(FilterCriteiraObj.PrintOptionsSelection.Value, List(Of Integer))
                            Else
                                CheckedList.Add(CInt(FilterCriteiraObj.PrintOptionsSelection.Value))
                            End If

                            CheckedList.Add(1)
                            FilterCriteiraObj.PrintOptionsSelection.Value = CheckedList
                        Else
                            CheckedList.Add(1)
                            FilterCriteiraObj.PrintOptionsSelection.Value = CheckedList
                        End If
                    End If

                End If

            End If
        End If


        If FilterCriteiraObj.OtherOptionsSelectionList IsNot Nothing AndAlso FilterCriteiraObj.OtherOptionsSelectionList.Count <> 0 Then

            For Each otherOption In FilterCriteiraObj.OtherOptionsSelectionList

                ' Declared as Object so that Description, Value and DataSource are resolved at run
                ' time whatever the concrete option class is.
                Dim CurrentOtherOption As Object = otherOption

                ' Employee-status and report-view entries always default to 1, whatever they held
                ' before.
                If otherOption.Type = OtherOptionsEnum.EmployeeStatuses Then
                    otherOption.Value = 1

                ElseIf otherOption.Type = OtherOptionsEnum.ReportView Then
                    otherOption.Value = 1

                ElseIf otherOption.Type = OtherOptionsEnum.OtherRadioButtonList Then

                    ' Radio lists are told apart by their Description, which is the lexicon text
                    ' for an enum type name. The ElseIf chain stops at the first match.
                    If CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(CellOption).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(AttendanceSheetMode).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(Status).Name) Then
                        CurrentOtherOption.Value = 3

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(AllowanceType).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(OvertimeOption).Name) Then
                        CurrentOtherOption.Value = 3

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(SalaryOption).Name) Then
                        ' Salary option is the only radio list that keeps an existing choice. It
                        ' is set to 1 only when nothing is selected yet.
                        If CurrentOtherOption.Value Is Nothing Then
                            CurrentOtherOption.Value = 1
                        End If

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(TicketOption).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(VacationsOption).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(VacationViewOption).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(BankTransferTypeEnum).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(DateModeEnum).Name) Then
                        CurrentOtherOption.Value = 1

                    ElseIf CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(ViewOptions).Name) Then
                        CurrentOtherOption.Value = 1

                    End If

                ElseIf otherOption.Type = OtherOptionsEnum.OtherCheckBoxList Then

                    ' These are separate If blocks rather than ElseIf, so each matching
                    ' description is handled even after an earlier one matched.
                    If CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(EmployeeStatus).Name) Then
                        CurrentOtherOption.Value = 1
                    End If

                    If CurrentOtherOption.Description = Lexicon.GetLexiconText(GetType(Status).Name) Then
                        CurrentOtherOption.Value = 1
                    End If

                    If CurrentOtherOption.Description = Lexicon.GetLexiconText("VouchType") Then

                        ' When the statistical voucher-types option is selected, only the purchase
                        ' and sale voucher types are preselected. Otherwise every voucher type is
                        ' checked.
                        If IsOptionSelected(FilterCriteiraObj, OptionsEnum.StatisticalVouchTypes) Then

                            Dim vouchListDatasource As List(Of KeyValuePair(Of String, String)) = CType(CurrentOtherOption.DataSource, List(Of KeyValuePair(Of String, String)))
                            ' Keys are strings, so the enum values are turned into their integer
                            ' text before comparing. If neither key is present, Value is left as
                            ' it was.
                            If vouchListDatasource.Exists(Function(item) item.Key = CInt(VouchType.PurchasesRef).ToString OrElse item.Key = CInt(VouchType.SaleRef).ToString) Then

                                Dim purchaseIndex As Integer = vouchListDatasource.FindIndex(Function(item) item.Key = CInt(VouchType.PurchasesRef).ToString)
                                Dim saleIndex As Integer = vouchListDatasource.FindIndex(Function(item) item.Key = CInt(VouchType.SaleRef).ToString)

                                Dim purchaseAndSaleList As New List(Of String)
                                ' FindIndex returns -1 for a missing key, so each key is added
                                ' only if it exists. For example, a source holding only the sale
                                ' key yields a one-item list.
                                If purchaseIndex >= 0 Then
                                    purchaseAndSaleList.Add(vouchListDatasource(purchaseIndex).Key)
                                End If
                                If saleIndex >= 0 Then
                                    purchaseAndSaleList.Add(vouchListDatasource(saleIndex).Key)
                                End If


                                CurrentOtherOption.Value = purchaseAndSaleList
                            End If

                        Else

                            Dim vouchListCheckedList As New List(Of String)

                            ' Every key of the data source is selected, whatever its order or
                            ' count. An empty source gives an empty list.
                            For Each item In CurrentOtherOption.DataSource
                                vouchListCheckedList.Add(item.key)
                            Next

                            CurrentOtherOption.Value = vouchListCheckedList
                        End If

                    End If

                    If CurrentOtherOption.Description = Lexicon.GetLexiconText("Action") Then

                        Dim actionListCheckedList As New List(Of String)

                        ' Action list defaults to all of its keys being checked.
                        For Each item In CurrentOtherOption.DataSource
                            actionListCheckedList.Add(item.key)
                        Next

                        CurrentOtherOption.Value = actionListCheckedList
                    End If

                    If CurrentOtherOption.Description = Lexicon.GetLexiconText("TheProperty") Then

                        Dim PropertyListCheckedList As New List(Of String)

                        ' Property list also defaults to every key checked.
                        For Each item In CurrentOtherOption.DataSource
                            PropertyListCheckedList.Add(item.key)
                        Next

                        CurrentOtherOption.Value = PropertyListCheckedList
                    End If


                ElseIf otherOption.Type = OtherOptionsEnum.ComboBox Then

                    ' Combo boxes with an empty data source are skipped, so their Value keeps
                    ' whatever it held before.
                    Dim cmbBox As Object = otherOption

                    If cmbBox.DataSource.count > 0 Then

                        If CurrentOtherOption.Description = Lexicon.GetLexiconText("Year") Then
                            ' Year selects the last entry in the list, while every other combo box
                            ' selects its first entry. With three years, the third one, at index
                            ' 2, is chosen.
                            CurrentOtherOption.Value = cmbBox.DataSource(cmbBox.DataSource.count - 1).Key
                        Else
                            CurrentOtherOption.Value = cmbBox.DataSource(0).Key
                        End If

                    End If
                End If

            Next
        End If

    End Sub

End Module
End Namespace
