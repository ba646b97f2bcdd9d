Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Persistence.DBContext
    ''' <summary>
    ''' «· ⁄—Ì›» "—»ÿ" <strong> “« „ √Œ–  ÿÌ— "Â√Ì«„ «· ŸÌ„" <strong> и»Ì«‰ и
    ''' </summary>
    ''' <remarks></remarks>
    Public Class ReportSetupPrst
        Inherits PersistenceBase(Of ReportSetup)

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
        ''' «·Õ’Ê· ⁄·Ï   Ê’Ì› "—“« „ √Œ–  ÿÌ— "Â√Ì«„ «· ŸÌ„"
        ''' </summary>
        ''' <value></value>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides ReadOnly Property EntitySet() As System.Linq.IQueryable(Of ReportSetup)
            Get
                ' The set is queried lazily, so nothing is read from the database until a caller
                ' enumerates it or applies an operator such as First.
                Return CType(DataContext, BayanEntities).ReportSetups
            End Get
        End Property
#End Region

#Region "Methods :"
        ''' <summary>
        ''' ·ƒÌ «·ıØ—… (·«¬ œŒ· Ê’Ì› " ÊÃÌÂ" „‰ ÊÃÂ… «·‰Ÿ—)
        ''' «· ÊÃÌÂ ⁄‰ ÿ—Ìﬁ „›ÕÌ" «· ÊÃÌÂ" ÊÕ”«» "— »ÿ »Ã—œ " ÊÃÌÂ" Ê"“„‰ «·ÕœÀ"
        ''' Ê ·« "÷—Ê—Ì ÌÊÃœ ÷„Ì– "—ﬁ„Ì ÌÊÃœ ··“» ‰ „«œ… ÊÕ œ  ›«œÌ (ÃœÌœ) «–« „« Õ«Ã 
        ''' "Õ–› "⁄‰ ÿ—Ìﬁ ÊÕ œ  ÃœÌœ " ÊÃÌÂ" ö ú no update in data - but you only can do it as deleting data old and adding it newly : while Tasweer
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Protected Overrides Function FindMatchedEntity(Entity As ReportSetup) As ReportSetup
            Dim mtchEntity As ReportSetup
            ' Only cluster and property codes are compared, so a property is expected to hold at
            ' most one report setup. Every other field is ignored when matching. If two rows
            ' shared both codes, First would take one with no defined order.
            mtchEntity = EntitySet.DefaultIfEmpty.First( _
                Function(X As ReportSetup) X.ClusterCode = Entity.ClusterCode AndAlso _
                X.PropertyCode = Entity.PropertyCode)
            Return mtchEntity
        End Function

        ''' <summary>
        ''' Õ–› "—“« „ √Œ–  ÿÌ— "Â√Ì«„ «· ŸÌ„"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateDelete(ByRef Entity As ReportSetup)
        End Sub


        ''' <summary>
        ''' «÷«›… "—“« „ √Œ–  ÿÌ— "Â√Ì«„ «· ŸÌ„"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateInsert(ByRef Entity As ReportSetup)
        End Sub

        ''' <summary>
        ''' «· ÕﬁﬁÊ   ⁄œÌ· "—“«  „ √Œ–  ÿÌ— "Â√Ì«„ «· ŸÌ„"
        ''' </summary>
        ''' <param name="Entity"></param>
        ''' <remarks></remarks>
        Protected Overrides Sub ValidateUpdate(ByRef Entity As ReportSetup)
        End Sub
#End Region

    End Class
End Namespace
