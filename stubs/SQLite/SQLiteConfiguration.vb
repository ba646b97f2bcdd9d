' Stand-in for SQL Server (see shared PROJECT.md, "Stand-ins"): Entity Framework 6 configuration
' that runs the contexts on SQLite through System.Data.SQLite and its EF6 provider.
' A program picks it up from its config file:
'   <entityFramework codeConfigurationType="Raldano.Stubs.SQLite.SQLiteConfiguration, Raldano.Stubs.SQLite" />
Imports System.Data.Entity
Imports System.Data.Entity.Core.Common
Imports System.Data.SQLite
Imports System.Data.SQLite.EF6

Public Class SQLiteConfiguration
    Inherits DbConfiguration

    Public Sub New()
        ' The EF6 provider's services serve both invariant names: "System.Data.SQLite.EF6" is the
        ' one the models and connection strings name, "System.Data.SQLite" the one EF finds from
        ' an open SQLiteConnection.
        ' They also give the SQL Server store functions that the queries call (SQLiteSqlServerFunctions.vb).
        Dim services As DbProviderServices = New SQLiteSqlServerProviderServices(CType(CType(SQLiteProviderFactory.Instance, IServiceProvider).GetService(GetType(DbProviderServices)), DbProviderServices))

        SetProviderFactory("System.Data.SQLite", SQLiteFactory.Instance)
        SetProviderFactory("System.Data.SQLite.EF6", SQLiteProviderFactory.Instance)
        SetProviderServices("System.Data.SQLite", services)
        SetProviderServices("System.Data.SQLite.EF6", services)

        ' The netstandard build of System.Data.SQLite doesn't name its own factory.
        SetProviderFactoryResolver(New SQLiteProviderFactoryResolver())

        ' The date functions that the queries call and SQLite lacks.
        SQLiteDates.Register()

        ' A database without tables gets the schema that ships with its model.
        AddInterceptor(New SQLiteSchemaInterceptor())

        ' A disposed connection reports Closed, as SQL Server's does (SQLiteDisposedConnectionInterceptor.vb).
        AddInterceptor(New SQLiteDisposedConnectionInterceptor())
    End Sub

End Class
