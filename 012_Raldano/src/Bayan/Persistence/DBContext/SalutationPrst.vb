Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    ''' <summary>
    ''' «· ⁄—Ì›» "—»ÿ" <strong>"«··ﬁ» Ê«·⁄‰Ê«‰" <strong> и»Ì«‰ и
    ''' </summary>
    ''' <remarks></remarks>
    Public Class SalutationPrst
        Inherits PersistenceBase(Of Salutation)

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
        ''' «·Õ’Ê· ⁄·Ï   Ê’Ì› "«··ﬁ» Ê«·⁄‰Ê«‰"
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of Salutation)
            Get
                ' The set is queried lazily, so nothing is read from the database until a caller
                ' enumerates it or applies an operator such as First.
                Return CType(DataContext, BayanEntities).Salutations
            End Get
        End Property
#End Region

#Region "Methods :"
        ''' <summary>
        ''' ·ƒÌ «·ıØ—… (·«¬ œŒ· Ê’Ì› " ÊÃÌÂ" „‰ ÊÃÂ… «·‰Ÿ—)
        ''' «· ÊÃÌÂ ⁄‰ ÿ—Ìﬁ æ“„‰ «·ÕœÀ " ÊÃÌÂ"
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function FindMatchedEntity(Entity As Salutation) As Salutation
            Dim mtchEntity As Salutation
            ' Cluster and salutation codes together act as the key. No property code is compared,
            ' so matching is scoped to the whole cluster.
            mtchEntity = EntitySet.DefaultIfEmpty.First( _
                Function(X As Salutation) X.ClusterCode = Entity.ClusterCode AndAlso _
                X.SalutationCode = Entity.SalutationCode)
            Return mtchEntity
        End Function

        ''' <summary>
        ''' Õ–› "«··ﬁ» Ê«·⁄‰Ê«‰"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateDelete(ByRef Entity As Salutation)
        End Sub


        ''' <summary>
        ''' «÷«›… "«··ﬁ» Ê«·⁄‰Ê«‰"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateInsert(ByRef Entity As Salutation)
        End Sub

        ''' <summary>
        ''' «· ÕﬁﬁÊ   ⁄œÌ· "«··ﬁ» Ê«·⁄‰Ê«‰"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As Salutation)
        End Sub
#End Region

    End Class
End Namespace
