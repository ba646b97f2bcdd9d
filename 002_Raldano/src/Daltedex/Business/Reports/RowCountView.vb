' Holds one row number as a single-property result object.
Namespace Daltedex.Business.Reports
Public Class RowCountView
        Public Property RowNo As Integer
    End Class
End Namespace
