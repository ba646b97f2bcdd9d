' Bayan copy of the Daltedex report file Daltedex/Business/Reports/FilterSourceView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
''' <summary>
''' Key and Value are Object, so callers must cast them; FilterSource is the typed form.
''' </summary>
Public Class FilterSourceView
    Public Property Key() As Object
    Public Property Value() As Object
End Class
End Namespace
