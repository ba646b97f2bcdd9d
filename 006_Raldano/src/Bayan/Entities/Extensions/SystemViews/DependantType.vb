' Builds a fixed list of dependant types, each carrying its names in two cultures plus a gender
' code and the code of the dependant relation it belongs to. The constructor fills only the code
' and the two names, looked up under the DependantTypes resource type. GetAll then sets GenderCode
' and DependantRelationCode on each new object before adding it. The relation codes refer to
' entries produced by DependantRelation.GetAll, so the two lists have to be kept in step when
' codes change.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class DependantType
#Region "Properties"
    Public Property DependantTypeCode As String
    Public Property DependantTypeName As String
    Public Property DependantTypeNameALternate As String
    ''' <summary>
    ''' The constructor leaves this as Nothing; only GetAll assigns it, with M or F.
    ''' </summary>
    Public Property GenderCode As String
    ''' <summary>
    ''' Holds a code from DependantRelation's list. GetAll uses B, C, O, P and S, and pairs each of
    ''' them except O with one M type and one F type; for example, relation B goes with type B (M)
    ''' and type T (F).
    ''' </summary>
    Public Property DependantRelationCode As String
#End Region

    Public Sub New(ByVal DependantTypeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.DependantTypes
        Me.DependantTypeCode = DependantTypeCode
        Me.DependantTypeName = ResourceManager.GetResourceValue(pResourceType, DependantTypeCode, DefaultLanguageCultureCode)
        Me.DependantTypeNameALternate = ResourceManager.GetResourceValue(pResourceType, DependantTypeCode, AlternateLanguageCultureCode)
    End Sub

    ''' <summary>
    ''' Returns nine entries in alphabetical order of type code.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of DependantType)
        Dim pList As New List(Of DependantType)
        Dim instance As DependantType

        instance = New DependantType("B", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "M"
        instance.DependantRelationCode = "B"
        pList.Add(instance)

        instance = New DependantType("D", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "F"
        instance.DependantRelationCode = "C"
        pList.Add(instance)

        instance = New DependantType("F", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "M"
        instance.DependantRelationCode = "P"
        pList.Add(instance)

        instance = New DependantType("H", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "M"
        instance.DependantRelationCode = "S"
        pList.Add(instance)

        instance = New DependantType("M", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "F"
        instance.DependantRelationCode = "P"
        pList.Add(instance)

        instance = New DependantType("O", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "M"
        instance.DependantRelationCode = "O"
        pList.Add(instance)

        instance = New DependantType("S", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "M"
        instance.DependantRelationCode = "C"
        pList.Add(instance)

        instance = New DependantType("T", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "F"
        instance.DependantRelationCode = "B"
        pList.Add(instance)

        instance = New DependantType("W", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        instance.GenderCode = "F"
        instance.DependantRelationCode = "S"
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
