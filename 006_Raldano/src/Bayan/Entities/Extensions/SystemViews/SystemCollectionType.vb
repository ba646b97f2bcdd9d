' Produces a localized list of collection types numbered 1 to 11, each with a default-culture and
' an alternate-culture name read through ResourceManager. The constructor derives the resource key
' from the numeric ID, and GetAll loops over the IDs rather than listing them.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class SystemCollectionType
        Public Property CollectionTypeID As Integer
        Public Property CollectionTypeName As String
        Public Property CollectionTypeNameAlternate As String

        Public Sub New(CollectionTypeID As Integer, _
                       DefaultLanguageCultureCode As String, _
                       AlternateLanguageCultureCode As String)


            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.SystemCollectionTypeName

            Me.CollectionTypeID = CollectionTypeID
            ' Two-digit padding gives keys "I01" through "I09" for single-digit IDs, and "I10" and
            ' "I11" for the rest.
            Me.CollectionTypeName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                            "I" + CollectionTypeID.ToString().PadLeft(2, "0"), _
                             DefaultLanguageCultureCode)
            Me.CollectionTypeNameAlternate = _
                Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                        "I" + CollectionTypeID.ToString().PadLeft(2, "0"), _
                        AlternateLanguageCultureCode)
        End Sub

        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of SystemCollectionType)
            Dim lst As New List(Of SystemCollectionType)
            Dim item As SystemCollectionType


            ' The upper bound 11 covers the whole list. Raising it adds IDs whose keys follow the
            ' same pattern.
            For i As Integer = 1 To 11
                item = New SystemCollectionType(i, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
                lst.Add(item)
            Next

            Return lst
        End Function
    End Class

End Namespace
