' Provides the list of numbered mapping types, each with a display name in a default and an
' alternate culture taken from the BayanSystem resource set. The constructor turns the ID into a
' resource key, and GetAll builds IDs 1 through 7 in ascending order.
Imports System.Runtime.CompilerServices
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews

    Public Class BOMappingType

        Public Property TypeID As Integer

        Public Property TypeName As String

        Public Property TypeNameAlternate As String

        Public Sub New(TypeID As Integer,
                       DefaultLanguageCultureCode As String,
                       AlternateLanguageCultureCode As String)

            Dim ResourceType As ResourceType = Resources.ResourceType.BayanSystem

            Me.TypeID = TypeID
            ' The key is "I" plus the ID padded to two digits. For example, 3 gives "I03" and 12
            ' gives "I12". PadLeft never truncates, so 123 gives "I123".
            Me.TypeName = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & TypeID.ToString.PadLeft(2, "0"c), DefaultLanguageCultureCode)
            Me.TypeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, "I" & TypeID.ToString.PadLeft(2, "0"c), AlternateLanguageCultureCode)

        End Sub

        ''' <summary>
        ''' Each call creates seven new instances and does a fresh resource lookup. Adding a type
        ''' means adding another ID here and a matching "I"-prefixed key in the resources.
        ''' </summary>
        Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of BOMappingType)
            Dim LookupCodes As New List(Of BOMappingType)

            Dim LookupCode As BOMappingType

            LookupCode = New BOMappingType(1, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(2, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(3, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(4, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(5, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(6, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            LookupCode = New BOMappingType(7, DefaultLanguageCultureCode, AlternateLanguageCultureCode)
            LookupCodes.Add(LookupCode)

            Return LookupCodes

        End Function

    End Class

End Namespace
