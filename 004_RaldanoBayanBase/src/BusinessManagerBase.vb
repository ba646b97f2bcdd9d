' Base class for business managers. It holds the Entity Framework context that subclasses query
' through. The context is either built from a connection string or reused from the caller.
Imports Raldano.Bayan.EntityFramework

Public Class BusinessManagerBase
    Property EFConnStr As String

    Protected DataContext As BayanEntities
    Private Shared IsRegistered As Boolean = False

    Public Sub New(ByVal pmEFConnStr As String)
        EFConnStr = pmEFConnStr
        DataContext = New BayanEntities(pmEFConnStr)


    End Sub

    ''' <summary>
    ''' This constructor leaves EFConnStr as Nothing, so only the string constructor records the
    ''' connection string.
    ''' </summary>
    Public Sub New(ByVal pmDataContext As BayanEntities)
        DataContext = pmDataContext
    End Sub


End Class
