' Stand-in for SQL Server (see shared PROJECT.md, "Stand-ins"): tells Entity Framework which
' provider factory an open connection belongs to. The netstandard build of System.Data.SQLite
' gives none for a SQLiteConnection, so EF would stop with "A null was returned after calling the
' 'get_ProviderFactory' method".
Imports System.Data.Common
Imports System.Data.Entity.Infrastructure
Imports System.Data.SQLite

Public Class SQLiteProviderFactoryResolver
    Implements IDbProviderFactoryResolver

    Public Function ResolveProviderFactory(connection As DbConnection) As DbProviderFactory Implements IDbProviderFactoryResolver.ResolveProviderFactory
        If TypeOf connection Is SQLiteConnection Then
            Return SQLiteFactory.Instance
        End If
        Return DbProviderFactories.GetFactory(connection)
    End Function

End Class
