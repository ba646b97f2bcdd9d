' Persistence classes for three Bayan entities, each plugging one table into the shared
' PersistenceBase. Each class is built over a DbContext, exposes its table through EntitySet, and
' finds an existing row by key in FindMatchedEntity, while its validation hooks add no checks.
Imports System.Data.Entity
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Persistence.DBContext

    Public Class PaymentDurationPrst : Inherits PersistenceBase(Of PaymentDuration)
        ''' <summary>
        ''' The context is stored untyped, but EntitySet casts it to BayanEntities, so passing any
        ''' other DbContext type fails with an invalid cast only when EntitySet is first read.
        ''' </summary>
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of PaymentDuration)
            Get
                Return CType(Me.DataContext, BayanEntities).PaymentDurations
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As PaymentDuration) As PaymentDuration
            ' A row matches only when both ClusterCode and PaymentDurationCode equal the given
            ' entity's, so the pair acts as the lookup key.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PaymentDurationCode = Entity.PaymentDurationCode)
        End Function

        ''' <summary>
        ''' The three validation overrides are empty, so deletes, inserts and updates of this type
        ''' get no checks of their own here.
        ''' </summary>
        Protected Overrides Sub ValidateDelete(ByRef Entity As PaymentDuration)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As PaymentDuration)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PaymentDuration)
        End Sub
    End Class
    Public Class PayrollLogPrst : Inherits PersistenceBase(Of PayrollLog)
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of PayrollLog)
            Get
                Return CType(Me.DataContext, BayanEntities).PayrollLogs
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As PayrollLog) As PayrollLog
            ' Unlike the other two classes, a log row is matched on its single LogID.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.LogID = Entity.LogID)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As PayrollLog)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As PayrollLog)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PayrollLog)
        End Sub
    End Class
    Public Class PayrollMonthPrst : Inherits PersistenceBase(Of PayrollMonth)
        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet() As IQueryable(Of PayrollMonth)
            Get
                Return CType(Me.DataContext, BayanEntities).PayrollMonths
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As PayrollMonth) As PayrollMonth
            ' Matching needs all three of ClusterCode, PropertyCode and PayMonth to agree, so rows
            ' for different months of the same property in a cluster are told apart.
            Return EntitySet.DefaultIfEmpty.First(Function(X) X.ClusterCode = Entity.ClusterCode AndAlso X.PropertyCode = Entity.PropertyCode AndAlso X.PayMonth = Entity.PayMonth)
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As PayrollMonth)
        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As PayrollMonth)
        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As PayrollMonth)
        End Sub
    End Class
End Namespace
