' Plain auto-property holder for one unit tied to a course, with its parent's ID and names,
' alternate names, a Selected flag and a record state.
Imports System
Imports Constants = Raldano.Daltedex.Entities.Constants
Namespace Daltedex.Entities.Extensions.Views.Training.TrainingNeeds
    Public Class Unit
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property UnitID As Integer
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
        Public Property Selected As Boolean
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property UnitCode As String
        ''' <summary>
        ''' Nullable, unlike UnitID, so it can be Nothing rather than defaulting to 0.
        ''' </summary>
        Public Property ParentUnitID As Nullable(Of Integer)
        Public Property ParentUnitName As String
        Public Property ParentUnitNameAlternate As String
        Public Property UnitCodeName As String
        Public Property UnitCodeNameAlternate As String
        ''' <summary>
        ''' Same Constants-typed field as on the Employee view in this namespace.
        ''' </summary>
        Public Property RecordState As Constants.RecordStates
    End Class
End Namespace
