Imports System
Imports Constants = Raldano.Daltedex.Entities.Constants
Namespace Daltedex.Entities.Extensions.Views.Training.TrainingNeeds
    ''' <summary>
    ''' Plain data holder tying an occupation to its cluster, property and course codes and names;
    ''' it has no logic of its own.
    ''' </summary>
    Public Class Occupation
        ''' <summary>
        ''' These string properties start as Nothing, not empty, until assigned.
        ''' </summary>
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property OccupationNameAlternate As String
        ''' <summary>
        ''' Starts False on a new instance, so occupations begin unselected until set.
        ''' </summary>
        Public Property Selected As Boolean
        ''' <summary>
        ''' Starts at the zero value of Constants.RecordStates on a new instance.
        ''' </summary>
        Public Property RecordState As Constants.RecordStates
    End Class
End Namespace
