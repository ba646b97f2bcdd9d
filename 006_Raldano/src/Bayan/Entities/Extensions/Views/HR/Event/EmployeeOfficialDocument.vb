Namespace Bayan.Entities.Extensions.Views.HR.Event

    ''' <summary>
    '''  عرض لعرض وثائق الموضفين الرسمية المنتهية خلال فترة زمنية
    '''  View to get employee official documents
    ''' </summary>
    Public Class EmployeeOfficialDocument
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        ''' <summary>
        ''' An Integer, like EventRule.OfficialDocumentTypeCode, so the two compare directly once
        ''' the rule value HasValue.
        ''' </summary>
        Public Property DocumentTypeCode As Integer
        Public Property ExpiryDate As Date
    End Class

End Namespace
