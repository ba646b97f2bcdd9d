' Error built from a field name and a maximum decimal count. The constructor adds the field name
' and then the maximum, converted to text, as two keywords in that order.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class InvalidNumberofDecimalsException
    Inherits Raldano.Core.ExceptionsBase
    Public Sub New(FieldName As String, MaxNumberofDecimals As Integer)
        ExceptionKeyWords.Add(New ExceptionKeyWord(FieldName, True))
        ExceptionKeyWords.Add(New ExceptionKeyWord(CStr(MaxNumberofDecimals), False))
    End Sub
    Public Overrides ReadOnly Property ErrorNo As String
        Get
            Return "I00146"
        End Get
    End Property
End Class
End Namespace
