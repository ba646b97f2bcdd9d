' Declares an empty entity class with no members of its own.
Namespace Bayan.Entities.Extensions
Public Class Visitor
End Class
End Namespace
