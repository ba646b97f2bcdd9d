' Describes one external interface under a cluster and property: its names, connection details
' (FTPSite, UserName, UserPassword), a file path and password, the export layout, and the text
' encoding. The per-line field layout lives in ExternalInterfaceDetails, and the interface type,
' banks, bank branches, HR setups and voucher type setups that point at it are reachable through
' the collections. Each collection starts as an empty HashSet, so a new instance never returns
' Nothing for them.
Namespace Daltedex.Entities
Partial Public Class ExternalInterface
    Public Property ClusterCode As String
    Public Property PropertyCode As String
    Public Property InterfaceCode As String
    Public Property InterfaceName As String
    Public Property InterfaceNameAlternate As String
    Public Property FTPSite As String
    Public Property UserName As String
    Public Property UserPassword As String
    Public Property InterfaceTypeCode As String
    Public Property FilePath As String
    ''' <summary>
    ''' FixedSizeExport and ExportDelimiter are two separate fields; this entity does not enforce
    ''' which one applies.
    ''' </summary>
    Public Property FixedSizeExport As Boolean = False
    Public Property ExportDelimiter As String
    ''' <summary>
    ''' Both flags start False, the same as the Boolean default.
    ''' </summary>
    Public Property SystemRecord As Boolean = False
    Public Property FilePassword As String
    ''' <summary>
    ''' Pairs with the TextEncodingType navigation property; a non-nullable Integer, so it is 0
    ''' until set.
    ''' </summary>
    Public Property TextEncodingTypeID As Integer

    ''' <summary>
    ''' Each ExternalInterfaceDetail here shares this interface's ClusterCode, PropertyCode and
    ''' InterfaceCode.
    ''' </summary>
    Public Overridable Property ExternalInterfaceDetails As ICollection(Of ExternalInterfaceDetail) = New HashSet(Of ExternalInterfaceDetail)
    Public Overridable Property [Property] As [Property]
    Public Overridable Property HRSetups As ICollection(Of HRSetup) = New HashSet(Of HRSetup)
    Public Overridable Property ExternalInterfaceType As ExternalInterfaceType
    Public Overridable Property BankBranches As ICollection(Of BankBranch) = New HashSet(Of BankBranch)
    Public Overridable Property Banks As ICollection(Of Bank) = New HashSet(Of Bank)
    Public Overridable Property BOVoucherTypeSetups As ICollection(Of BOVoucherTypeSetup) = New HashSet(Of BOVoucherTypeSetup)
    Public Overridable Property TextEncodingType As TextEncodingType
End Class
End Namespace
