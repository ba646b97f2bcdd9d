' Lists the commit modes a persistence call can choose between.
Imports System.Data.Entity
Namespace Framework.Persistence.DbCxt
Public Enum CommitOptionsEnum
    NoCommit = 1
    DbContext = 2
    DbDirect = 3
End Enum
End Namespace
