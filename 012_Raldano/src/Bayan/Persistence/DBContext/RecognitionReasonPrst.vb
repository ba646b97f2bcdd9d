Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    ''' <summary>
    ''' «· ⁄—Ì›» "—»ÿ" <strong>"—Ã«Š… ·« ÌÕ”»·Â« «·ı†—…" <strong> и»Ì«‰ и
    ''' </summary>
    ''' <remarks></remarks>
    Public Class RecognitionReasonPrst
        Inherits PersistenceBase(Of RecognitionReason)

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
        ''' «·Õ’Ê· ⁄·Ï   Ê’Ì› "—Ã«Š… ·« ÌÕ”»·Â« «·ı†—…"
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of RecognitionReason)
            Get
                ' The set is queried lazily, so nothing is read from the database until a caller
                ' enumerates it or applies an operator such as First.
                Return CType(DataContext, BayanEntities).RecognitionReasons
            End Get
        End Property
#End Region

#Region "Methods :"
        ''' <summary>
        ''' ·ƒÌ «·ıØ—… (·«¬ œŒ· Ê’Ì› " ÊÃÌÂ" „‰ ÊÃÂ… «·‰Ÿ—)
        ''' «·”Ìƒ«  : Ì„ «· ÊÃÌÂ ⁄‰ ÿ—Ìﬁ «·Â«‘„ "ÕﬁÊﬁ «·Ìœ"
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function FindMatchedEntity(Entity As RecognitionReason) As RecognitionReason
            Dim mtchEntity As RecognitionReason
            ' A stored record matches only when cluster, property and reason codes are all equal.
            ' These three codes serve as its key, and no other field is compared. If several rows
            ' shared them, First would take one with no defined order.
            mtchEntity = EntitySet.DefaultIfEmpty.First( _
                Function(X As RecognitionReason) X.ClusterCode = Entity.ClusterCode AndAlso _
                X.PropertyCode = Entity.PropertyCode AndAlso _
                X.RecognitionReasonCode = Entity.RecognitionReasonCode)
            Return mtchEntity
        End Function

        ''' <summary>
        ''' Õ–› "—Ã«Š… ·« ÌÕ”»·Â« «·ı†—…"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateDelete(ByRef Entity As RecognitionReason)
        End Sub


        ''' <summary>
        ''' «÷«›… "—Ã«Š… ·« ÌÕ”»·Â« «·ı†—…"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateInsert(ByRef Entity As RecognitionReason)
        End Sub

        ''' <summary>
        ''' «· ÕﬁﬁÊ   ⁄œÌ· "—Ã«Š… ·« ÌÕ”»·Â« «·ı†—…"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As RecognitionReason)
        End Sub
#End Region

    End Class
End Namespace
