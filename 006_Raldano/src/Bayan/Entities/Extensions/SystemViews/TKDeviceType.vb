' Returns a fixed list of six TKDeviceType entries, each holding a code and one name read from
' resources. Unlike the other lists here, there is no alternate name, and GetAll takes no culture
' argument.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.SystemViews
    Public Class TKDeviceType
        Public Property TKDeviceTypeCode As String
        Public Property TKDeviceTypeName As String

        Public Sub New(TKDeviceTypeCode As String, _
                       DefaultLanguageCultureCode As String)


            Dim resType As Bayan.Resources.ResourceType = Bayan.Resources.ResourceType.TKDeviceType

            Me.TKDeviceTypeCode = TKDeviceTypeCode
            ' The device code is used directly as the resource key.
            Me.TKDeviceTypeName = _
                    Bayan.Resources.ResourceManager.GetResourceValue(resType, _
                             TKDeviceTypeCode, _
                             DefaultLanguageCultureCode)
        End Sub

        Public Shared Function GetAll() As List(Of TKDeviceType)
            Dim lst As New List(Of TKDeviceType)

            ' Every entry is looked up in the "en" culture, whatever language the caller uses.
            Dim item As New TKDeviceType("HMX", "en")
            lst.Add(item)

            item = New TKDeviceType("KWD", "en")
            lst.Add(item)

            item = New TKDeviceType("PRX", "en")
            lst.Add(item)

            item = New TKDeviceType("TRX", "en")
            lst.Add(item)

            item = New TKDeviceType("TSU", "en")
            lst.Add(item)

            item = New TKDeviceType("X2", "en")
            lst.Add(item)

            Return lst
        End Function
    End Class

End Namespace
