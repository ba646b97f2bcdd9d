' Provides the fixed set of external interface types. Each type is identified by a one-letter code
' and carries that code's name in a default culture and an alternate culture, both read from the
' external interface types resource.
Imports System.Linq.Expressions
Imports Raldano.Bayan.Resources
Imports Raldano.Core
Imports System.Xml.Linq

Namespace Bayan.Entities.Extensions.SystemViews

Public Class ExternalInterfaceType
    Public Property InterfaceTypeCode As String
    Public Property InterfaceTypeName As String
    Public Property InterfaceTypeNameAlternate As String

    ''' <summary>
    ''' The type code itself is the resource key, with no prefix or padding. A new code therefore
    ''' needs a resource entry with exactly the same key, and each code is looked up once per
    ''' culture.
    ''' </summary>
    Public Sub New(InterfaceTypeCode As String, DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String)
        Dim ResourceType As ResourceType = ResourceType.ExternalInterfaceTypes
        Me.InterfaceTypeCode = InterfaceTypeCode
        Me.InterfaceTypeName = Resources.ResourceManager.GetResourceValue(ResourceType, InterfaceTypeCode, DefaultLanguageCultureCode)
        Me.InterfaceTypeNameAlternate = Resources.ResourceManager.GetResourceValue(ResourceType, InterfaceTypeCode, AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns four types in the order A, B, E, V, built afresh on each call with both names
    ''' resolved for the cultures passed in.
    ''' </summary>
    Public Shared Function GetAll(DefaultLanguageCultureCode As String, AlternateLanguageCultureCode As String) As List(Of ExternalInterfaceType)
        Dim TypeList As New List(Of ExternalInterfaceType)
        Dim TypeHolder As ExternalInterfaceType

        TypeHolder = New ExternalInterfaceType("A", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        TypeList.Add(TypeHolder)

        TypeHolder = New ExternalInterfaceType("B", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        TypeList.Add(TypeHolder)

        TypeHolder = New ExternalInterfaceType("E", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        TypeList.Add(TypeHolder)

        TypeHolder = New ExternalInterfaceType("V", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        TypeList.Add(TypeHolder)

        Return TypeList
    End Function
End Class

End Namespace
