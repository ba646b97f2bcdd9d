' Holds one tutor's display data as plain properties with no logic: cluster and property codes, a
' code and a name plus alternate name for both the tutor and its institute, and position and
' qualifications text.
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.General
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.Training

Namespace Bayan.Entities.Extensions.Views.Setup.Training
    Public Class Tutor
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property TutorCode As String
        Public Property TutorName As String
        Public Property TutorNameAlternate As String
        Public Property InstituteCode As String
        Public Property InstituteName As String
        Public Property InstituteNameAlternate As String
        Public Property Position As String
        Public Property Qualifications As String
    End Class
End Namespace
