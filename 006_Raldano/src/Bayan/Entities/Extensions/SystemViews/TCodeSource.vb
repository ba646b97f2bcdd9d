' Provides the list of numbered code sources, each with a display name in a default and an
' alternate culture from the LookupTable resource set. The constructor builds the key, and GetAll
' returns IDs 1 through 5 in order.
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    Public Class TCodeSource

        Public Property TCodeSourceID As Integer

        Public Property TCodeSourceName As String

        Public Property TCodeSourceNameAlternate As String

        Public Sub New(TCodeSourceID As Integer,
                       DefaultLanguageCultureCode As String,
                       AlternateLanguageCultureCode As String)

            Dim ResourceType As ResourceType = Resources.ResourceType.LookupTable

            Me.TCodeSourceID = TCodeSourceID
            ' The key is "I" plus the ID padded to two digits; for example, 4 gives "I04". These
            ' keys match the mapping-type key format but are resolved in a different resource set.
            Me.TCodeSourceName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CStr(TCodeSourceID).PadLeft(2, "0"c), DefaultLanguageCultureCode)
            Me.TCodeSourceNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & CStr(TCodeSourceID).PadLeft(2, "0"c), AlternateLanguageCultureCode)

        End Sub

        ''' <summary>
        ''' Adding a source means adding another ID here and a matching key to the LookupTable
        ''' resources, or its names will not resolve.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of TCodeSource)
            Dim LookupCodes As New List(Of TCodeSource)

            Dim LookupCode As TCodeSource

            LookupCode = New TCodeSource(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New TCodeSource(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New TCodeSource(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New TCodeSource(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New TCodeSource(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            Return LookupCodes

        End Function

    End Class

End Namespace
