Namespace Bayan.Entities
Public Class WorkPermit

    ''' <summary>
    ''' Primary Key
    ''' </summary>
    ''' <value>Primary Key</value>
    ''' <returns>Primary Key</returns>
    ''' <remarks>Primary Key</remarks>
    Public Property ClusterCode As String
    ''' <summary>
    ''' Primary Key
    ''' </summary>
    ''' <value>Primary Key</value>
    ''' <returns>Primary Key</returns>
    ''' <remarks>Primary Key</remarks>
    Public Property PropertyCode As String
    ''' <summary>
    ''' Primary Key
    ''' </summary>
    ''' <value>Primary Key</value>
    ''' <returns>Primary Key</returns>
    ''' <remarks>Primary Key</remarks>
    Public Property WorkPermitCode As String
    ''' <summary>
    ''' Name
    ''' </summary>
    ''' <value>Name</value>
    ''' <returns>Name</returns>
    ''' <remarks>Name</remarks>
    Public Property WorkPermitName As String
    ''' <summary>
    ''' دیگر (اختیاری) نامها
    ''' </summary>
    ''' <value>دیگر (اختیاری) نامها</value>
    ''' <returns>دیگر (اختیاری) نامها</returns>
    ''' <remarks>دیگر (اختیاری) نامها</remarks>
    Public Property WorkPermitNameAlternate As String

    ''' <summary>
    ''' Starts as an empty set so that adding employees to a new permit works before anything is
    ''' loaded. Overridable lets Entity Framework lazy-load it through a proxy.
    ''' </summary>
    Public Overridable Property Employees As ICollection(Of Employee) = New HashSet(Of Employee)
    ''' <summary>
    ''' The brackets are needed because Property is a Visual Basic keyword. Overridable allows lazy
    ''' loading.
    ''' </summary>
    Public Overridable Property [Property] As [Property]

End Class

End Namespace
