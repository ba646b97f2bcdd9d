' Describes interface definitions within a cluster, together with the field layout rows and leave
' record codes attached to each. TKInterface owns the settings and three collections.
' TKInterfaceDetail and TKInterfaceLeaf each point back to it and repeat its ClusterCode and
' InterfaceID. The collections are filled by property initializers, so a new TKInterface starts
' with empty sets rather than Nothing.
Namespace Bayan.Entities
Public Class TKInterface
    Public Property ClusterCode As String

    Public Property InterfaceID As Integer

    Public Property InterfaceName As String

    Public Property InterfaceNameAlternate As String

    ''' <summary>
    ''' The = False initializers on this and the other flags restate the Boolean default.
    ''' SQLInterface, IsBuildIn and UserBuidIn have no initializer and still start False.
    ''' </summary>
    Public Property FixedSize As Boolean = False

    Public Property ImportDelimiter As String

    Public Property FullRecords As Boolean = False

    Public Property InRecordCode As String

    Public Property OutRecordCode As String

    Public Property FilePath As String

    Public Property DefaultDateOutToDateIn As Boolean = False

    Public Property FilePassword As String

    ''' <summary>
    ''' The SQL server, database and login values sit beside SQLInterface as plain strings. Nothing
    ''' here checks them.
    ''' </summary>
    Public Property SQLServerName As String

    Public Property SQLDatabaseName As String

    Public Property SQLServerLoginName As String

    Public Property SQLServerLoginPassword As String

    Public Property SQLInterface As Boolean

    Public Property SystemCode As String

    Public Property TakeDirectionFromDevice As Boolean = False


    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property Cluster As Cluster

    Public Overridable Property TKDevices As ICollection(Of TKDevice) = New HashSet(Of TKDevice)

    Public Overridable Property TKInterfaceDetails As ICollection(Of TKInterfaceDetail) = New HashSet(Of TKInterfaceDetail)

    Public Overridable Property TKInterfaceLeaves As ICollection(Of TKInterfaceLeaf) = New HashSet(Of TKInterfaceLeaf)

    ' Read or written by 008_Raldano/src/Bayan/Business/TK/TK.NGAAndUserDefinedInterfaces.vb.
    Public Property IsBuildIn As Boolean
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.BuiltInInterfacesAndFullRecordValidation.vb.
    Public Property UserBuidIn As Boolean
End Class

''' <summary>
''' Holds one field row for an interface. FieldPosition, FieldValue, FieldSize and FieldFormat are
''' stored as given, with no ordering or range checks here.
''' </summary>
Public Class TKInterfaceDetail

    Public Property ClusterCode As String

    Public Property InterfaceID As Integer

    Public Property FieldPosition As Integer

    Public Property FieldValue As String

    ''' <summary>
    ''' FieldSize is nullable, so Nothing means no size is given. FieldPosition, by contrast, reads
    ''' 0 when unset.
    ''' </summary>
    Public Property FieldSize As Nullable(Of Integer)

    Public Property FieldFormat As String

    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property TKInterface As TKInterface

End Class

''' <summary>
''' Holds an in and out record code pair per interface, PropertyCode and VacationTypeCode. It uses
''' the same InRecordCode/OutRecordCode names that TKInterface carries at the interface level.
''' </summary>
Public Class TKInterfaceLeaf

    Public Property ClusterCode As String

    Public Property InterfaceID As Integer

    Public Property PropertyCode As String

    Public Property VacationTypeCode As String

    Public Property InRecordCode As String

    Public Property OutRecordCode As String

    '''<Summary>
    ''' Navigation Properties
    '''</Summary>
    Public Overridable Property TKInterface As TKInterface

    Public Overridable Property VacationType As VacationType

    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.BuiltInInterfacesAndFullRecordValidation.vb.
    Public Property OTInRecord As String
    ' Read or written by 025_RaldanoBayanBusiness/src/Bayan/Business/TK/TK.BuiltInInterfacesAndFullRecordValidation.vb.
    Public Property OTOutRecord As String
End Class

End Namespace
