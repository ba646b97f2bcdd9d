' Pairs a string-resource key with its text, which ResourceManager looks up once when the object
' is built; the parameterless constructor leaves both properties unset.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.AnonymousTypes

    Public Class SystemLexicon
        Public Sub New()
        End Sub
        Public Sub New(ByVal pmLexiconKey As String)
            LexiconKey = pmLexiconKey
            LexiconValue = ResourceManager.GetResourceValue(ResourceType.StringResource, pmLexiconKey, Nothing)
        End Sub

        Property LexiconKey As String
        Property LexiconValue As String
    End Class
End Namespace
