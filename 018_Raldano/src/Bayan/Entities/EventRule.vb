Namespace Bayan.Entities
Public Class EventRule
    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property EventCategoryID As Integer

    Public Property RuleID As Integer

    Public Property RuleNumber As Integer

    Public Property GenderCode As String

    Public Property ServiceYears As Nullable(Of Integer)

    Public Property ServiceDays As Nullable(Of Integer)

    Public Property VacationTypeCode As String

    Public Property OfficialDocumentTypeCode As Nullable(Of Integer)

    Public Property DependantRelationCode As String

    Public Property DependantTypeCode As String

    Public Property Age As Nullable(Of Integer)

    Public Property EventDays As Nullable(Of Integer)

    ''' <summary>
    ''' Navigation properties are Overridable so Entity Framework can substitute lazy-loading
    ''' proxies; otherwise they load only when explicitly included.
    ''' </summary>
    Public Overridable Property DependantRelation As DependantRelation

    Public Overridable Property DependantType As DependantType

    Public Overridable Property EventCategory As EventCategory

    ''' <summary>
    ''' Starts as an empty set, so notifications can be added to a new rule without a null check.
    ''' </summary>
    Public Overridable Property EventRuleNotifications As ICollection(Of EventRuleNotification) = New HashSet(Of EventRuleNotification)

    Public Overridable Property Gender As Gender

    Public Overridable Property OfficialDocumentType As OfficialDocumentType

    Public Overridable Property [Property] As [Property]

    Public Overridable Property VacationType As VacationType


    ''' <summary>
    ''' The official document type this rule watches, read from OfficialDocumentTypeCode.
    ''' </summary>
    Public ReadOnly Property DocumentTypeID As Nullable(Of Integer)
        Get
            Return OfficialDocumentTypeCode
        End Get
    End Property
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.PossibleEvents.vb.
    Public Property EventTypeIdentifier As Nullable(Of Integer)
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.PossibleEvents.vb.
    ' A new rule is enabled and active until it is switched off.
    Public Property Enabled As Boolean = True
    ' Read or written by 014_Raldano/src/Bayan/Business/HR/HR.PossibleEvents.vb.
    Public Property Active As Boolean = True
End Class
End Namespace
