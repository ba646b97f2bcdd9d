' Bayan copy of the Daltedex report file Daltedex/Business/Reports/CommonVeriables.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports
Public Class CommonVeriables
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property UserID() As Integer
    Public Property SessionID() As String
    Public Property DisplayAlternateNames() As Boolean
    Public Property EmployeeNamesMode() As Raldano.Bayan.Entities.Extensions.Constants.EmployeeNamesModeEnum
    Public Property Lexicon As Object
    Public Property LoginEmployeeNumber() As String
    Public Property EmployeeNumber() As String
    ''' <summary>
    ''' This list has no initializer, so it is Nothing until a caller assigns it, unlike the lists
    ''' in FilterCriteira.
    ''' </summary>
    Public Property RequestIDList() As List(Of Long)

End Class
End Namespace
