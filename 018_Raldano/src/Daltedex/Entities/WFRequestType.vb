' Configures a workflow request type per cluster. This covers names, schema text, category, rule
' subject, durations, reminder intervals, auto close and auto post switches, impact, closing agent
' and default report. It also lists the requests and rules that use the type.
Imports System
Imports System.Collections.Generic
Namespace Daltedex.Entities
Public Class WFRequestType
    Public Property ClusterCode As String
    Public Property RequestTypeID As Int32
    Public Property RequestTypeName As String
    Public Property RequestTypeNameAlternate As String
    ''' <summary>
    ''' Each nullable flag here starts False and both nullable durations start at 0, yet all may
    ''' still be set to Nothing. The other nullable numbers start as Nothing.
    ''' </summary>
    Public Property Used As Nullable(Of Boolean) = false
    Public Property RequestTypeSchema As String
    Public Property ProtectedInBayan As Nullable(Of Boolean) = false
    Public Property RequestCatCode As String
    Public Property RuleSubjectCode As String
    Public Property SingleSignatureDuration As Nullable(Of Int32) = 0
    Public Property RequestStandardDuration As Nullable(Of Int32) = 0
    Public Property EscalateToRule As String
    Public Property AffectedByMonthClosure As Nullable(Of Boolean) = false
    Public Property AutoClose As Nullable(Of Boolean) = false
    Public Property AutoPost As Nullable(Of Boolean) = false
    Public Property SystemCode As Nullable(Of Int32)
    Public Property MaximumRequestPastDays As Nullable(Of Int32)
    ''' <summary>
    ''' RequestTypeImpactID and RequestTypeClosingAgentID are non-nullable Int32, so they hold 0
    ''' until set, whereas DefaultReportID may be Nothing.
    ''' </summary>
    Public Property RequestTypeImpactID As Int32
    ''' <summary>
    ''' ByPassImpact is the only plain Boolean flag here and starts False.
    ''' </summary>
    Public Property ByPassImpact As Boolean = False
    Public Property RequestTypeClosingAgentID As Int32
    Public Property SignatureReminderInterval As Nullable(Of Int32)
    Public Property RequestReminderInterval As Nullable(Of Int32)
    Public Property DefaultReportID As Nullable(Of Int32)

    Public Overridable Property WFRequests As ICollection(Of WFRequest) = New HashSet(Of WFRequest)
    Public Overridable Property WFRequestTypeRules As ICollection(Of WFRequestTypeRule) = New HashSet(Of WFRequestTypeRule)
    Public Overridable Property Cluster As Cluster
    Public Overridable Property WFRequesterRules As ICollection(Of WFRequesterRule) = New HashSet(Of WFRequesterRule)
    Public Overridable Property WFRequestTypeSetups As ICollection(Of WFRequestTypeSetup) = New HashSet(Of WFRequestTypeSetup)
    Public Overridable Property WFRequestCategory As WFRequestCategory
    Public Overridable Property WFEmailTemplateRules As ICollection(Of WFEmailTemplateRule) = New HashSet(Of WFEmailTemplateRule)
    Public Overridable Property WFRequestTypeClosingAgent As WFRequestTypeClosingAgent
    Public Overridable Property WFRequestTypeImpact As WFRequestTypeImpact
    Public Overridable Property WFNotificationRules As ICollection(Of WFNotificationRule) = New HashSet(Of WFNotificationRule)
    Public Overridable Property CustomReport As CustomReport

End Class
End Namespace
