' Exposes the attendance setup rows of the Bayan Entity Framework context to the shared
' persistence base. The constructor stores the context that EntitySet later casts.
' FindMatchedEntity looks up the stored row by ClusterCode and PropertyCode, and the validation
' hooks run no checks.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Entities

Namespace Bayan.Persistence.DBContext
    Public Class AttendanceSetupPrst
        Inherits PersistenceBase(Of AttendanceSetup)

        Public Sub New(ByVal pmCxt As System.Data.Entity.DbContext)
            MyBase.New()
            Me.DataContext = pmCxt
        End Sub

        Protected Overrides ReadOnly Property EntitySet As System.Linq.IQueryable(Of AttendanceSetup)
            Get
                ' The cast throws InvalidCastException when the constructor was given a DbContext
                ' that is not BayanEntities.
                Return CType(Me.DataContext, EntityFramework.BayanEntities).AttendanceSetups
            End Get
        End Property

        Protected Overrides Function FindMatchedEntity(ByVal Entity As AttendanceSetup) As AttendanceSetup
            ' First throws rather than returning Nothing when no row matches both codes.
            Dim itm As AttendanceSetup = (From X In EntitySet.DefaultIfEmpty
                                          Where X.ClusterCode = Entity.ClusterCode _
                                              AndAlso X.PropertyCode = Entity.PropertyCode).First

            Return itm
        End Function

        Protected Overrides Sub ValidateDelete(ByRef Entity As AttendanceSetup)

        End Sub

        Protected Overrides Sub ValidateInsert(ByRef Entity As AttendanceSetup)

        End Sub

        Protected Overrides Sub ValidateUpdate(ByRef Entity As AttendanceSetup)

        End Sub
    End Class
End Namespace
