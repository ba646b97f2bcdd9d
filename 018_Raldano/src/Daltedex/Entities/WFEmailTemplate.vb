' Stores a named e-mail template of one property, with subject and message text in main and
' alternate naming. It also lists the template rules that select it through their TemplateID.
Imports System.Collections.Generic

Namespace Daltedex.Entities
Public Class WFEmailTemplate
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property TemplateID As Integer 

    Public Property TemplateName As String 

    Public Property TemplateNameAlternate As String 

    Public Property TemplateSubjectDetails As String 

    Public Property TemplateMessageDetails As String 
    Public Overridable Property [Property] As [Property]
    Public Overridable Property WFEmailTemplateRules As ICollection(Of WFEmailTemplateRule) = New HashSet(Of WFEmailTemplateRule)
End Class
End Namespace
