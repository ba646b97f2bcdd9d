' Exception subclass with no members of its own, identified only by type.
Namespace Exceptions
Public Class SessionOut
    Inherits Exception
End Class
End Namespace
