' Provides a fixed list of device types, each holding a code and one display name. GetAll passes
' each code to the constructor, which looks up the name under the DeviceTypes resource type with
' the code as the key. The list is built anew on each call.
#Region "Imports"

Imports Raldano.Bayan.Resources

#End Region

Namespace Bayan.Entities.Extensions.SystemViews
Public Class DeviceType
#Region "Properties"
    Public Property DeviceTypeCode As String
    Public Property DeviceTypeName As String
#End Region

    Public Sub New(ByVal DeviceTypeCode As String, ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String)
        Dim pResourceType As ResourceType = ResourceType.DeviceTypes
        Me.DeviceTypeCode = DeviceTypeCode
        ' Only the default-culture name is fetched, because the type holds a single name property.
        Me.DeviceTypeName = ResourceManager.GetResourceValue(pResourceType, DeviceTypeCode, DefaultLanguageCultureCode)

    End Sub

    ''' <summary>
    ''' Returns six entries in the listed order, HMX through X2. A code such as KWD, which also
    ''' appears in Currency, is looked up here under DeviceTypes rather than Currencies.
    ''' </summary>
    Public Shared Function GetAll(ByVal DefaultLanguageCultureCode As String, ByVal AlternateLanguageCultureCode As String) As List(Of DeviceType)
        Dim pList As New List(Of DeviceType)
        Dim instance As DeviceType

        instance = New DeviceType("HMX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DeviceType("KWD", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DeviceType("PRX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DeviceType("TRX", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DeviceType("TSU", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        instance = New DeviceType("X2", DefaultLanguageCultureCode, AlternateLanguageCultureCode)
        pList.Add(instance)

        Return pList
    End Function

End Class
End Namespace
