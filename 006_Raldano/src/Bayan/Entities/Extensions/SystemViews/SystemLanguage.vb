' Lists three user-interface languages, each with a code, a display name, a culture code and a
' text direction. Each name is looked up in that language's own culture. GetAll sets RightToLeft
' after construction.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class SystemLanguage
        Public Property LanguageCode As String
        Public Property LanguageName As String
        Public Property UICultureCode As String
        Public Property RightToLeft As Boolean

        Public Sub New(LanguageCode As String, _
            DefaultLanguageCultureCode As String)

            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.Language

            Me.LanguageCode = LanguageCode
            Me.LanguageName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                        LanguageCode, _
                             DefaultLanguageCultureCode)

            ' The culture used for the name lookup also becomes the UI culture, so "ARA" gets
            ' UICultureCode "ar".
            Me.UICultureCode = DefaultLanguageCultureCode
        End Sub

        Public Shared Function GetAll() As List(Of SystemLanguage)
            Dim lst As New List(Of SystemLanguage)

            Dim item As New SystemLanguage("ENG", "en")
            item.RightToLeft = False
            lst.Add(item)

            item = New SystemLanguage("ARA", "ar")
            ' The constructor does not set RightToLeft, and only the "ARA" entry is made
            ' right-to-left.
            item.RightToLeft = True
            lst.Add(item)

            item = New SystemLanguage("FRA", "fr")
            item.RightToLeft = False
            lst.Add(item)

            Return lst
        End Function
    End Class
End Namespace
