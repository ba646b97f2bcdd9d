Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Validation

Namespace Framework.Persistence.DbCxt
''' <summary>
''' An Entity Framework context that validates entries marked for deletion as well as those the base
''' context already checks, and raises ValidatingEntity for each entry just before its base
''' validation runs.
''' </summary>
Public Class RaldanoDBContext : Inherits DbContext
    Public Event ValidatingEntity(ByVal entityEntry As DbEntityEntry)

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' </summary>
    ''' <param name="entityEntry"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ShouldValidateEntity(ByVal entityEntry As System.Data.Entity.Infrastructure.DbEntityEntry) As Boolean
        ' Entity Framework by default validates only added and modified entries, so deleted ones
        ' are forced in here and ValidatingEntity listeners also see them.
        If entityEntry.State = EntityState.Deleted Then
            Return True
        End If

        Return MyBase.ShouldValidateEntity(entityEntry)
    End Function

    ''' <summary>
    ''' Override validate entity.
    ''' </summary>
    ''' <param name="entityEntry"></param>
    ''' <param name="items"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ValidateEntity(ByVal entityEntry As System.Data.Entity.Infrastructure.DbEntityEntry, items As System.Collections.Generic.IDictionary(Of Object, Object)) As System.Data.Entity.Validation.DbEntityValidationResult
        ' Handlers run synchronously before base validation, and an exception thrown by one skips
        ' the base check for this entry.
        RaiseEvent ValidatingEntity(entityEntry)
        Return MyBase.ValidateEntity(entityEntry, items)
    End Function
End Class
End Namespace
