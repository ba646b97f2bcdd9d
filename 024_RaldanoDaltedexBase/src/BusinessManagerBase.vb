Imports Raldano.Daltedex.EntityFramework

''' <summary>
''' Base of the Daltedex business classes (HR, PR, TK, ST and the reports): holds the context they
''' all work through.
''' </summary>
Public Class BusinessManagerBase

    Protected DataContext As DaltedexEntities

    Public Sub New(ByVal pmEFConnStr As String)
        DataContext = New DaltedexEntities(pmEFConnStr)
    End Sub

    ''' <summary>
    ''' The caller's context is used instead of a new one, so changes made through it are saved
    ''' together.
    ''' </summary>
    Public Sub New(ByVal pmDataContext As DaltedexEntities)
        DataContext = pmDataContext
    End Sub

End Class
