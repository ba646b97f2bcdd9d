Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Interfaces.ST

Namespace Daltedex.Business.ST

    ''' <summary>
    ''' The Daltedex settings service. Its operations are split by area over the Partial files ST.*.vb.
    ''' </summary>
    Partial Public Class ST
        Inherits Base.BusinessManagerBase
        Implements IST

        Public Sub New(ByVal pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        ''' <summary>
        ''' Shares the caller's context, so one SaveChanges saves the changes of both.
        ''' </summary>
        Public Sub New(ByVal pmDataContext As DaltedexEntities)
            MyBase.New(pmDataContext)
        End Sub

        Public Sub SaveChanges(ByVal Commit As Boolean)
            If Commit = True Then DataContext.SaveChanges()
        End Sub

        ''' <summary>
        ''' The records of one entity set of the model, as a deferred query.
        ''' </summary>
        Private Function Records(Of T As Class)() As IQueryable(Of T)
            Return DataContext.Set(Of T)()
        End Function

    End Class

End Namespace
