Namespace Daltedex.Entities.Extensions.AnonymousTypes
    ''' <summary>
    ''' An item of the tree that a report's multi-selection filter lists (admin units, employees,
    ''' bank branches). ParentID and ID have no As clause, so they are typed Object and accept any
    ''' key type.
    ''' </summary>
    Public Class DropDownTreeDS
        Public Property ParentID
        Public Property ID
        Public Property Text As String
    End Class
End Namespace
