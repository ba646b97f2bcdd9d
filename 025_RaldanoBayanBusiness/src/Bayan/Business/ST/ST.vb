Imports Raldano.Bayan.Base
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    ''' <summary>
    ''' The Bayan settings service. Its operations are split by area over the Partial files ST.*.vb.
    ''' </summary>
    Partial Public Class ST
        Inherits BusinessManagerBase
        Implements IST

        Public Sub New(ByVal pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        ''' <summary>
        ''' Shares the caller's context, so one SaveChanges saves the changes of both.
        ''' </summary>
        Public Sub New(ByVal pmDataContext As BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' The records of one entity set of the model, as a deferred query.
        ''' </summary>
        Private Function Records(Of T As Class)() As IQueryable(Of T)
            Return DataContext.Set(Of T)()
        End Function

    End Class

End Namespace
