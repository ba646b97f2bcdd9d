' Bayan copy of the Daltedex report file Daltedex/Business/Reports/RowCountView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Carries only a row number; it stays 0 until assigned.
''' </summary>
Public Class RowCountView
        Public Property RowNo As Integer
    End Class
End Namespace
