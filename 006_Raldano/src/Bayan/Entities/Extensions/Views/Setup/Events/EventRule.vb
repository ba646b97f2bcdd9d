' Plain data holder for one rule under an event category, identified by cluster code, property
' code, category ID and rule ID, with a separate rule number. Each criterion is stored as a code
' with a name and an alternate name, and nothing here validates or links them.
Namespace Bayan.Entities.Extensions.Views.Setup.Events
    Public Class EventRule
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EventCategoryID As Integer
        Public Property RuleID As Integer
        Public Property RuleNumber As Integer
        'Criteria
        Public Property GenderCode As String
        Public Property GenderName As String
        Public Property GenderNameAlternate As String
        ''' <summary>
        ''' ServiceYears, ServiceDays, Age and EventDays are Nullable, so an unset value stays
        ''' distinct from 0. The plain Integer keys above read as 0 until they are set.
        ''' </summary>
        Public Property ServiceYears As Nullable(Of Integer)
        Public Property ServiceDays As Nullable(Of Integer)
        Public Property EventCategoryName As String
        Public Property EventCategoryNameAlternate As String
        Public Property VacationTypeCode As String
        Public Property VacationTypeCodeName As String
        Public Property VacationTypeCodeNameAlternate As String
        Public Property OfficialDocumentTypeCode As Nullable(Of Integer)
        Public Property OfficialDocumentTypeName As String
        Public Property OfficialDocumentTypeNameAlternate As String
        Public Property DependantRelationCode As String
        Public Property DependantRelationName As String
        Public Property DependantRelationNameAlternate As String
        Public Property DependantTypeCode As String
        Public Property DependantTypeName As String
        Public Property DependantTypeNameAlternate As String
        Public Property Age As Nullable(Of Integer)
        Public Property EventDays As Nullable(Of Integer)

    End Class
End Namespace
