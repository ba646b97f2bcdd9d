' A subject tree per cluster and property: ParentSubjectID points at the parent subject, and
' Nothing marks a top-level subject.
Namespace Daltedex.Entities
Public Class TRSubject
    ''' <summary>
    ''' Both child sets are made empty here, so a new subject can take child subjects and courses
    ''' without a null check.
    ''' </summary>
    Public Sub New()
        Me.Subjects_ParentSubjectID = New HashSet(Of TRSubject)
        Me.TRCourses = New HashSet(Of TRCours)
    End Sub

    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property SubjectID As Integer
    Public Property SubjectName As String
    Public Property SubjectNameAlternate As String
    Public Property ParentSubjectID As System.Nullable(Of Integer)

    Public Overridable Property Subjects_ParentSubjectID As ICollection(Of TRSubject)
    Public Overridable Property ParentSubject As TRSubject

    Public Overridable Property TRCourses As ICollection(Of TRCours)

    Public Overridable Property [Property] As [Property]
End Class
End Namespace
