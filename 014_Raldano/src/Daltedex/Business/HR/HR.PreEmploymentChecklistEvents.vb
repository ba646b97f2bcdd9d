' Builds HR reminder events for employees whose pre-employment checklist items are still
' unchecked. Each event rule's type ID also serves as a checklist code. The first rule supplies
' the cluster and property for a single lookup of unchecked rows. Those rows are then split per
' rule, and each matching row becomes one event carrying the rule's reminder interval.
Imports System.Transactions
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.[Event]
Imports Raldano.Daltedex.Interfaces
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Persistence
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports System.Data.Entity

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits Raldano.Daltedex.Base.BusinessManagerBase
        Implements IHR

#Region "Functions"

#Region "Function GetMissingPreEmploymentChecklist"
        ''' <summary>
        ''' Returns one entry per unchecked checklist row whose code is in CheckListCodeList,
        ''' limited to employees returned by GetEmployees for this cluster and property. An employee
        ''' missing several items yields several entries, and an empty code list yields none.
        ''' </summary>
        Private Function GetMissingPreEmploymentChecklist(ClusterCode As String, PropertyCode As String, CheckListCodeList As List(Of Integer)) As List(Of PreEmploymentChecklist)
            Dim EmployementCheckList = (New Persistence.DBContext.EmployeeCheckListPrst(DataContext)).GetAll
            Return (From E In GetEmployees(ClusterCode, PropertyCode, False)
                    Join E2 In EmployementCheckList
                        On E.ClusterCode Equals E2.ClusterCode _
                        And E.PropertyCode Equals E2.PropertyCode _
                        And E.EmployeeNumber Equals E2.EmployeeNumber
                    Where E.ClusterCode = ClusterCode _
                        And E.PropertyCode = PropertyCode _
                        And Not E2.Checked _
                        And CheckListCodeList.Contains(E2.CLCode)
                    Select New PreEmploymentChecklist With {
                        .ClusterCode = E.ClusterCode,
                        .PropertyCode = E.PropertyCode,
                        .EmployeeNumber = E.EmployeeNumber,
                        .CLCode = E2.CLCode
                    }).ToList
        End Function
#End Region

#Region "Function GetPreEmploymentChecklistEvents"
        Private Function GetPreEmploymentChecklistEvents(EventRulesView As List(Of Views.HR.Event.EventRule)) As List(Of Views.HR.Event.Event)
            Dim EventsList As New List(Of Views.HR.Event.Event)
            ' EventRulesView must be non-empty, since First throws on an empty list. Every rule is
            ' looked up under the first rule's cluster and property.
            Dim ListChecklist As List(Of PreEmploymentChecklist) = GetMissingPreEmploymentChecklist(EventRulesView.First.ClusterCode, EventRulesView.First.PropertyCode, EventRulesView.Select(Function(EventRules) CType(EventRules.EventTypeID, Integer)).ToList)

            ' With no unchecked rows the per-rule split is skipped and an empty list is returned.
            If ListChecklist.Count > 0 Then
                For Each EventRules In EventRulesView
                    Dim EventRuleObject As Views.HR.Event.EventRule = EventRules
                    ' Keeps the rows whose CLCode equals this rule's EventTypeID. For example,
                    ' rules 3 and 5 with rows (A,3), (B,3) and (C,5) yield two events for rule 3
                    ' and one for rule 5. Two rules sharing a type ID each receive the same rows.
                    Dim Checklist As List(Of PreEmploymentChecklist) = ListChecklist.Where(
                                                       Function(C) C.CLCode = EventRuleObject.EventTypeID).ToList
                    If Checklist.Count > 0 Then
                        EventsList.AddRange(GetPossibleMissingPreEmploymentChecklistByRule(EventRules, Checklist))
                    End If
                Next
            End If

            Return EventsList
        End Function
#End Region

#Region "Function GetPossibleMissingPreEmploymentChecklistByRule"
        Private Function GetPossibleMissingPreEmploymentChecklistByRule(EventRule As Views.HR.Event.EventRule, ByRef Employees As List(Of PreEmploymentChecklist)) As List(Of Views.HR.Event.Event)
            Dim EventList As New List(Of Views.HR.Event.Event)
            ' Builds one event per row. Cluster, property, type and interval come from the rule,
            ' and only the employee number comes from the row.
            For Each E As PreEmploymentChecklist In Employees
                EventList.Add(New Views.HR.Event.Event With {
                                     .ClusterCode = EventRule.ClusterCode,
                                     .PropertyCode = EventRule.PropertyCode,
                                     .EventTypeID = EventRule.EventTypeID,
                                     .ReminderInterval = EventRule.ReminderInterval,
                                     .EmployeeNumber = E.EmployeeNumber
                                 })
            Next
            Return EventList
        End Function
#End Region

#End Region

    End Class
End Namespace
