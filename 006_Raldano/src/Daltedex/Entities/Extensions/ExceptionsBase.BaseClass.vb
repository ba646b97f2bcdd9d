' Abstract base for this namespace's errors: subclasses supply only ErrorNo. Every read of Message
' builds a new ResourceManager and looks ErrorNo up under ResourceType.Exception, while ExtraInfo
' is a plain settable string.
Imports Raldano.Daltedex.Resources

Namespace Daltedex.Entities.Extensions
Public MustInherit Class ExceptionsBase
    Inherits Exception
    Public MustOverride ReadOnly Property ErrorNo As String

    Public Overrides ReadOnly Property Message As String
        Get
            Dim mResourceManager As New ResourceManager
            Return mResourceManager.GetResourceItem(ResourceType.Exception, ErrorNo)
        End Get
    End Property

    Private mExtraInfo As String
    Public Property ExtraInfo As String
        Get
            Return mExtraInfo
        End Get
        Set(ByVal value As String)
            mExtraInfo = value
        End Set
    End Property
End Class
End Namespace
