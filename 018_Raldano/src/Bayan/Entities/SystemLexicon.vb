' Stores one translated text for a cluster and language. It pairs the source string in
' OriginalText with its rendering in LexiconText and is identified by LexiconID.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
    Public Class SystemLexicon
        Public Property LexiconID As Integer
        Public Property ClusterCode As String
        Public Property LanguageCode As String
        Public Property OriginalText As String
        Public Property LexiconText As String

        Public Overridable Property Cluster As Cluster
        Public Overridable Property SystemLanguage As SystemLanguage
    End Class
End Namespace
