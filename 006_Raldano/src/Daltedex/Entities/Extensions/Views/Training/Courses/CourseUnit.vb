' Plain auto-property holder for one course unit, with each name paired with an alternate and the
' parent's fields kept beside the unit's own.
Imports System
Namespace Daltedex.Entities.Extensions.Views.Training.Courses
    Public Class CourseUnit
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property CompositeKey As String
        Public Property ParentCompositeKey As String
        ''' <summary>
        ''' Nullable, so it can be left as Nothing, unlike UnitID, which defaults to 0.
        ''' </summary>
        Public Property ParentUnitID As Nullable(Of Integer)
        Public Property UnitID As Integer
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
        Public Property UnitCodeName As String
        Public Property UnitCodeNameAlternate As String
        Public Property ParentUnitName As String
        Public Property ParentUnitNameAlternate As String
        Public Property Selected As Boolean
    End Class
End Namespace
