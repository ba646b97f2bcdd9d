' Carries one outbound interface's setup as plain auto-implemented properties with no logic; unset
' strings stay Nothing and unset Booleans stay False.
Namespace Bayan.Entities.Extensions.Views.Setup.ExternalInterface.Outbound
Public Class MainDetails
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property InterfaceTypeCode As String
    Public Property InterfaceTypeName As String
    Public Property InterfaceTypeNameAlternate As String
    Public Property InterfaceCode As String
    Public Property InterfaceName As String
    Public Property InterfaceNameAlternate As String
    ''' <summary>
    ''' Held independently of ExportDelimiter, since nothing in this class ties the two together.
    ''' </summary>
    Public Property FixedSize As Boolean
    Public Property ExportDelimiter As String
    Public Property FTPSite As String
    Public Property UserName As String
    Public Property UserPassword As String
    Public Property FilePath As String
    Public Property FilePassword As String
    Public Property SystemRecord As Boolean
    ''' <summary>
    ''' Plain Integer, so an unset encoding ID reads as 0 rather than Nothing.
    ''' </summary>
    Public Property TextEncodingTypeID As Integer
End Class
End Namespace
