' Provides the fixed set of audit-log action codes, with names in a default and an alternate
' culture. GetAll builds seven single-letter codes in a fixed order. Each constructor call makes
' two resource lookups keyed by the code under the AuditLogActionTypes resource type.
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews
Public Class AuditLogActionType

    Public Property ActionTypeCode As String
    Public Property ActionTypeName As String
    Public Property ActionTypeNameAlternate As String

    ''' <summary>
    ''' The code is stored as given. Both names come from the same key, so a code with no resource
    ''' entry gets whatever the lookup returns for a missing key in both cultures.
    ''' </summary>
    Sub New(ByVal ActionTypeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim rt As ResourceType = ResourceType.AuditLogActionTypes

        Me.ActionTypeCode = ActionTypeCode

        ActionTypeName = ResourceManager.GetResourceValue(rt, ActionTypeCode, DefaultLanguageCultureCode)
        ActionTypeNameAlternate = ResourceManager.GetResourceValue(rt, ActionTypeCode, AlternateLanguageCultureCode)
    End Sub

    Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of AuditLogActionType)
        Dim lst As New List(Of AuditLogActionType)
        Dim a As AuditLogActionType

        ' List order follows the order of these calls, so anything bound to this list shows the
        ' entries in this sequence.
        a = New AuditLogActionType("I", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("U", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("E", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("L", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        a = New AuditLogActionType("O", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        lst.Add(a)

        Return lst
    End Function

End Class
End Namespace
