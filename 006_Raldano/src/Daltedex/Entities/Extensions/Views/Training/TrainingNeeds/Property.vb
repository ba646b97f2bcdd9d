' Plain holder pairing one cluster property with one course, with each side's names and alternates
' plus a Selected flag.
Imports System
Namespace Daltedex.Entities.Extensions.Views.Training.TrainingNeeds
    ''' <summary>
    ''' Bracketed because Property is a Visual Basic keyword.
    ''' </summary>
    Public Class [Property]
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property PropertyName As String
        Public Property PropetyNameAlternate As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property Selected As Boolean
    End Class
End Namespace
