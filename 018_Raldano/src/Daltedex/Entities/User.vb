' A login user per cluster: names, login name and password, default language, property and unit,
' account state, and signature and profile photo bytes. UserProperties holds the user's
' per-property rows, and UserUnits and UserEmployeetypes flatten their units and employee types
' into one sequence each.
Namespace Daltedex.Entities
Public Class User
    ''' <summary>
    ''' New users start active and not blocked, with a password that can expire but has not, and
    ''' with empty password, property and settings sets.
    ''' </summary>
    Public Sub New()
        Active = True
        PasswordNeverExpires = False
        PasswordExpired = False
        Blocked = False

        UserPasswords = New HashSet(Of UserPassword)()
        UserProperties = New HashSet(Of UserProperty)()
        UserSystemSettings = New HashSet(Of UserSystemSetting)()
    End Sub

    ''' <summary>
    ''' IgnoreDataMember keeps this computed sequence out of data contract serialization. SelectMany
    ''' is deferred, so each enumeration reads the current UserProperties, and a property whose
    ''' UserUnits is Nothing makes the enumeration throw.
    ''' </summary>
    <System.Runtime.Serialization.IgnoreDataMember>
    Public ReadOnly Property UserUnits As IEnumerable(Of UserUnit)
        Get
            Return UserProperties.SelectMany(Function(u) u.UserUnits)
        End Get
    End Property
    <System.Runtime.Serialization.IgnoreDataMember>
    Public ReadOnly Property UserEmployeetypes As IEnumerable(Of UserEmployeeType)
        Get
            Return UserProperties.SelectMany(Function(u) u.UserEmployeeTypes)
        End Get
    End Property
    Public Property ClusterCode As String
    Public Property UserID As Integer
    Public Property UserName As String
    Public Property UserNameAlternate As String
    Public Property LoginName As String
    Public Property LoginPassword As String
    Public Property DefaultLanguageCode As String
    Public Property DefaultPropertyCode As String
    Public Property Active As Boolean
    Public Property PasswordNeverExpires As Boolean
    Public Property PasswordExpired As Boolean
    Public Property PasswordLastChangeDate As Nullable(Of Date)
    Public Property Signature As Byte()
    Public Property DefaultUnitID As Nullable(Of Integer)
    Public Property Blocked As Boolean
    ''' <summary>
    ''' PasswordRetriesCount and LastFailedLogin are nullable, so a user with no failed login can
    ''' leave them empty.
    ''' </summary>
    Public Property PasswordRetriesCount As Nullable(Of Integer)
    Public Property LastFailedLogin As Nullable(Of Date)
    Public Property Email As String
    Public Property ProfilePhoto As Byte()
    Public Property LastLoginDate As Nullable(Of Date)
    Public Property EmployeeNumber As String

    Public Overridable Property AdminUnit As AdminUnit
    Public Overridable Property Cluster As Cluster
    Public Overridable Property UserPasswords As ICollection(Of UserPassword)
    Public Overridable Property UserProperties As ICollection(Of UserProperty)
    Public Overridable Property UserSystemSettings As ICollection(Of UserSystemSetting)

    Public Overridable Property Employee As Employee
    Public Overridable Property SystemLanguage As SystemLanguage
    Public Overridable Property [Property] As [Property]

End Class
End Namespace
