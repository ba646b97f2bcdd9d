Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    ''' <summary>
    ''' «· ⁄—Ì›» "—»ÿ" <strong>"«·œÌ‰ Ê«·„–Â»" <strong> и»Ì«‰ и
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReligionPrst
        Inherits PersistenceBase(Of Religion)

#Region "Constructors"
        ''' <summary>
        ''' The context passed in must be a BayanEntities instance. Any other DbContext is accepted
        ''' here, but every read of EntitySet then fails with an invalid cast.
        ''' </summary>
        Sub New(pmCxt As Data.Entity.DbContext)
            DataContext = pmCxt
        End Sub
#End Region

#Region "Properties :"
        ''' <summary>
        ''' «·Õ’Ê· ⁄·Ï   Ê’Ì› "«·œÌ‰ Ê«·„–Â»"
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Religion)
            Get
                ' The set is queried lazily, so nothing is read from the database until a caller
                ' enumerates it or applies an operator such as First.
                Return CType(DataContext, BayanEntities).Religions
            End Get
        End Property
#End Region

#Region "Methods :"
        ''' <summary>
        ''' ·ƒÌ «·ıØ—… (·«¬ œŒ· Ê’Ì› " ÊÃÌÂ" „‰ ÊÃÂ… «·‰Ÿ—)
        ''' «· ÊÃÌÂ ⁄‰ ÿ—Ìﬁ „›ÕÌ" «· ÊÃÌÂ" ÊÕ”«» "— »ÿ »Ã—œ " ÊÃÌÂ" Ê"“„‰ «·ÕœÀ"
        ''' Ê ·« "÷—Ê—Ì ÌÊÃœ ÷„Ì– "—ﬁ„Ì ÌÊÃœ ··“» ‰ „«œ… ÊÕ œ  ›«œÌ (ÃœÌœ) «–« „« Õ«Ã 
        ''' "Õ–› "⁄‰ ÿ—Ìﬁ ÊÕ œ  ÃœÌœ " ÊÃÌÂ"
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function FindMatchedEntity(Entity As Religion) As Religion
            Dim mtchEntity As Religion
            ' Cluster and religion codes together act as the key. No property code is compared, so
            ' matching is scoped to the whole cluster. Other fields do not take part.
            mtchEntity = EntitySet.DefaultIfEmpty.First( _
                Function(X As Religion) X.ClusterCode = Entity.ClusterCode AndAlso _
                X.ReligionCode = Entity.ReligionCode)
            Return mtchEntity
        End Function

        ''' <summary>
        ''' Õ–› "«·œÌ‰ Ê«·„–Â»"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Religion)
        End Sub


        ''' <summary>
        ''' «÷«›… "«·œÌ‰ Ê«·„–Â»"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateInsert(ByRef Entity As Religion)
        End Sub

        ''' <summary>
        ''' «· ÕﬁﬁÊ   ⁄œÌ· "«·œÌ‰ Ê«·„–Â»"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As Religion)
        End Sub
#End Region

    End Class
End Namespace
