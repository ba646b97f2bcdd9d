''' <summary>
''' Holds the add, edit, delete, print and view rights flags.
''' </summary>
Public Interface IUserRightsOptions
    Property CanAdd As Boolean
    Property CanEdit As Boolean
    Property CanDelete As Boolean
    Property CanPrint As Boolean
    Property CanView As Boolean
End Interface
