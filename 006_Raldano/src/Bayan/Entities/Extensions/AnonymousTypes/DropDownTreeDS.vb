' Holds one node of a dropdown tree. ParentID points to another node's ID.
Imports System.Runtime.CompilerServices

Namespace Bayan.Entities.Extensions.AnonymousTypes
    Public Class DropDownTreeDS
        ''' <summary>
        ''' ParentID and ID have no As clause, so they are typed Object.
        ''' </summary>
        Public Property ParentID
        Public Property ID
        Public Property Text As String

    End Class



End Namespace
