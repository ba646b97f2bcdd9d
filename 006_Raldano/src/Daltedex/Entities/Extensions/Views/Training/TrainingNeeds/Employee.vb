' Extends BasicDetails with a Selected flag, one course's code and two names, and a RecordState
' taken from the Constants alias imported above.
Imports System
Imports Constants = Raldano.Daltedex.Entities.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Namespace Daltedex.Entities.Extensions.Views.Training.TrainingNeeds
    Public Class Employee
        Inherits BasicDetails
        Public Property Selected As Boolean
        Public Property CourseCode As String
        Public Property CourseName As String
        Public Property CourseNameAlternate As String
        Public Property RecordState As Constants.RecordStates
    End Class
End Namespace
