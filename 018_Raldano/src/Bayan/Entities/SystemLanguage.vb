' Describes a language available in a cluster, with its UI culture code and text direction. It
' also gathers the preferences, lexicon entries, users and employees that refer to it.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
    Public Class SystemLanguage
        ''' <summary>
        ''' The constructor creates every related set empty up front, so callers can add to them
        ''' straight away without checking for Nothing.
        ''' </summary>
        Public Sub New()
            Me.ClusterPreferences_AlternateLanguageCode = New HashSet(Of ClusterPreference)
            Me.ClusterPreferences_DefaultLanguageCode = New HashSet(Of ClusterPreference)
            Me.PropertyPreferences_AlternateLanguageCode = New HashSet(Of PropertyPreference)
            Me.PropertyPreferences_DefaultLanguageCode = New HashSet(Of PropertyPreference)
            Me.SystemLexicons = New HashSet(Of SystemLexicon)
            Me.Users = New HashSet(Of User)
            Me.Employees = New HashSet(Of Employee)
        End Sub

        Public Property ClusterCode As String
        Public Property LanguageCode As String
        Public Property LanguageName As String
        Public Property UICultureCode As String
        ''' <summary>
        ''' Marks the text direction of the language; a new instance starts False, which means left
        ''' to right.
        ''' </summary>
        Public Property RightToLeft As Boolean

        ''' <summary>
        ''' Preferences appear in two sets because a preference can point here as its default
        ''' language, its alternate language, or both.
        ''' </summary>
        Public Overridable Property ClusterPreferences_AlternateLanguageCode As ICollection(Of ClusterPreference)
        Public Overridable Property ClusterPreferences_DefaultLanguageCode As ICollection(Of ClusterPreference)
        Public Overridable Property Cluster As Cluster
        Public Overridable Property PropertyPreferences_AlternateLanguageCode As ICollection(Of PropertyPreference)
        Public Overridable Property PropertyPreferences_DefaultLanguageCode As ICollection(Of PropertyPreference)
        Public Overridable Property SystemLexicons As ICollection(Of SystemLexicon)
        Public Overridable Property Users As ICollection(Of User)
        Public Overridable Property Employees As ICollection(Of Employee)
    End Class
End Namespace
