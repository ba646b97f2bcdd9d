' Holds a subject with an optional parent as plain read-write properties.
Namespace Bayan.Entities.Extensions.Views.Setup.Training
Public Class Subject
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property SubjectID As Integer
    Public Property SubjectName As String
    Public Property SubjectNameAlternate As String
    ''' <summary>
    ''' Nothing means no parent, and nothing here keeps the parent name fields in step with this ID.
    ''' </summary>
    Public Property ParentSubjectID As System.Nullable(Of Integer)
    Public Property ParentSubjectName As String
    Public Property ParentSubjectNameAlternate As String
End Class
End Namespace
