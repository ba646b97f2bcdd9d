' Declares the contract for a typed repository: inserts, updates and deletes that can defer
' saving, a separate Commit, and queries that return IQueryable.
Imports System.Linq.Expressions
Namespace Framework.Persistence
Public Interface IPersistence(Of T)

#Region "CRUD"

    Sub Insert(ByRef Entity As T,
               ByVal Commit As Boolean)

    Sub Update(ByRef Entity As T,
               ByVal Commit As Boolean)

    Sub Delete(ByRef Entity As T,
              ByVal Commit As Boolean)

    Sub Commit()

    Function SearchBy(ByRef Predicate As Expression(Of Func(Of T, Boolean))) As IQueryable(Of T)

    Function GetAll() As IQueryable(Of T)

#End Region 'CRUD

End Interface
End Namespace
