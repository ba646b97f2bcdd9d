' Stand-in for SQL Server (see SQLiteConfiguration.vb): the SQL Server store functions of Entity
' Framework's SqlFunctions that the project's queries call. Entity Framework looks such a function up
' as "SqlServer.<NAME>" among the store functions of the provider's manifest; SQLite's manifest names
' its own functions "SQLite.<NAME>". The SQLite provider is wrapped here so that its manifest also
' gives those functions under "SqlServer"; SQLite runs them under the same name. A query's cast of
' a value to a string, which SQL Server converts and SQLite's SQL generator leaves out, becomes a
' call of SQLite's TRIM, which gives the value as text (SQLiteTextCasts).
Imports System.Data.Common
Imports System.Data.Entity.Core.Common
Imports System.Data.Entity.Core.Common.CommandTrees
Imports System.Data.Entity.Core.Common.CommandTrees.ExpressionBuilder
Imports System.Data.Entity.Core.Metadata.Edm
Imports System.Collections.ObjectModel

''' <summary>The SQLite provider's services, with a manifest that also holds the SQL Server store functions the queries call.</summary>
Public Class SQLiteSqlServerProviderServices
    Inherits DbProviderServices

    Private ReadOnly _inner As DbProviderServices

    Public Sub New(inner As DbProviderServices)
        _inner = inner
    End Sub

    Protected Overrides Function GetDbProviderManifestToken(connection As DbConnection) As String
        Return _inner.GetProviderManifestToken(connection)
    End Function

    Protected Overrides Function GetDbProviderManifest(manifestToken As String) As DbProviderManifest
        Return New SQLiteSqlServerProviderManifest(_inner.GetProviderManifest(manifestToken))
    End Function

    ' SQLite builds its commands from its own manifest.
    Protected Overrides Function CreateDbCommandDefinition(providerManifest As DbProviderManifest, commandTree As DbCommandTree) As DbCommandDefinition
        Dim Wrapped = TryCast(providerManifest, SQLiteSqlServerProviderManifest)
        Dim Query = TryCast(commandTree, DbQueryCommandTree)
        If Wrapped IsNot Nothing AndAlso Query IsNot Nothing Then
            Dim Rewritten = Query.Query.Accept(New SQLiteTextCasts(Wrapped.TextCasts))
            If Rewritten IsNot Query.Query Then commandTree = New DbQueryCommandTree(Query.MetadataWorkspace, Query.DataSpace, Rewritten, True, Query.UseDatabaseNullSemantics)
        End If
        Return _inner.CreateCommandDefinition(If(Wrapped Is Nothing, providerManifest, Wrapped.Inner), commandTree)
    End Function

End Class

''' <summary>
''' Rewrites a cast of a value to a string (CStr(CInt(DeviceNumber)) in a query) as SQLite's TRIM of
''' the value: SQLite's SQL generator writes a cast as its argument alone, so the value came back as a
''' number where the query reads a string. TRIM gives it as text, as SQL Server's cast does (a number
''' as its digits, NULL as NULL).
''' </summary>
Friend Class SQLiteTextCasts
    Inherits DefaultExpressionVisitor

    Private ReadOnly _textCasts As Dictionary(Of PrimitiveTypeKind, EdmFunction)

    Public Sub New(textCasts As Dictionary(Of PrimitiveTypeKind, EdmFunction))
        _textCasts = textCasts
    End Sub

    Public Overrides Function Visit(expression As DbCastExpression) As DbExpression
        Dim Result = TryCast(expression.ResultType.EdmType, PrimitiveType)
        Dim Argument = TryCast(expression.Argument.ResultType.EdmType, PrimitiveType)
        Dim TextCast As EdmFunction = Nothing
        If Result Is Nothing OrElse Argument Is Nothing OrElse Result.PrimitiveTypeKind <> PrimitiveTypeKind.String OrElse
           Not _textCasts.TryGetValue(Argument.PrimitiveTypeKind, TextCast) Then Return MyBase.Visit(expression)
        Return TextCast.Invoke(expression.Argument.Accept(Me))
    End Function

End Class

''' <summary>SQLite's provider manifest, whose store functions also hold the SQL Server functions named in <see cref="SqlServerFunctionNames"/>.</summary>
Public Class SQLiteSqlServerProviderManifest
    Inherits DbProviderManifest

    ''' <summary>The SQL Server store functions the queries call (SqlFunctions.Replicate in the AR3 reports).</summary>
    Public Shared ReadOnly SqlServerFunctionNames As String() = {"REPLICATE"}

    Private Const SqlServerNamespace As String = "SqlServer"

    Friend ReadOnly Inner As DbProviderManifest
    ' SQLite's TRIM of each of its other types, by type: a cast to a string calls it (SQLiteTextCasts).
    Friend ReadOnly TextCasts As New Dictionary(Of PrimitiveTypeKind, EdmFunction)
    Private ReadOnly _functions As ReadOnlyCollection(Of EdmFunction)

    Public Sub New(inner As DbProviderManifest)
        Me.Inner = inner
        Dim Functions As New List(Of EdmFunction)(inner.GetStoreFunctions())
        For Each F In inner.GetStoreFunctions().Where(Function(X) SqlServerFunctionNames.Contains(X.Name)).ToList()
            Functions.Add(InSqlServerNamespace(F))
        Next
        For Each Kind In inner.GetStoreTypes().Select(Function(T) T.PrimitiveTypeKind).Where(Function(K) K <> PrimitiveTypeKind.String).Distinct()
            TextCasts.Add(Kind, TrimOf(Kind))
        Next
        Functions.AddRange(TextCasts.Values)
        _functions = Functions.AsReadOnly()
    End Sub

    ' The same SQLite function under the SQL Server namespace.
    Private Shared Function InSqlServerNamespace(F As EdmFunction) As EdmFunction
        Dim Payload As New EdmFunctionPayload With {
            .IsBuiltIn = F.BuiltInAttribute,
            .IsAggregate = F.AggregateAttribute,
            .IsNiladic = F.NiladicFunctionAttribute,
            .IsComposable = F.IsComposableAttribute,
            .IsFromProviderManifest = True,
            .ParameterTypeSemantics = F.ParameterTypeSemanticsAttribute,
            .StoreFunctionName = F.StoreFunctionNameAttribute,
            .Parameters = F.Parameters.Select(Function(P) FunctionParameter.Create(P.Name, P.TypeUsage.EdmType, P.Mode)).ToList(),
            .ReturnParameters = F.ReturnParameters.Select(Function(P) FunctionParameter.Create(P.Name, P.TypeUsage.EdmType, P.Mode)).ToList()}
        Return EdmFunction.Create(F.Name, SqlServerNamespace, DataSpace.SSpace, Payload, Nothing)
    End Function

    Private Function TrimOf(Kind As PrimitiveTypeKind) As EdmFunction
        Dim Payload As New EdmFunctionPayload With {
            .IsBuiltIn = True,
            .IsFromProviderManifest = True,
            .Parameters = {FunctionParameter.Create("value", PrimitiveType.GetEdmPrimitiveType(Kind), ParameterMode.In)},
            .ReturnParameters = {FunctionParameter.Create("result", PrimitiveType.GetEdmPrimitiveType(PrimitiveTypeKind.String), ParameterMode.ReturnValue)}}
        Return EdmFunction.Create("TRIM", Inner.NamespaceName, DataSpace.SSpace, Payload, Nothing)
    End Function

    Public Overrides ReadOnly Property NamespaceName As String
        Get
            Return Inner.NamespaceName
        End Get
    End Property

    Public Overrides Function GetStoreTypes() As ReadOnlyCollection(Of PrimitiveType)
        Return Inner.GetStoreTypes()
    End Function

    Public Overrides Function GetStoreFunctions() As ReadOnlyCollection(Of EdmFunction)
        Return _functions
    End Function

    Public Overrides Function GetFacetDescriptions(edmType As EdmType) As ReadOnlyCollection(Of FacetDescription)
        Return Inner.GetFacetDescriptions(edmType)
    End Function

    Public Overrides Function GetEdmType(storeType As TypeUsage) As TypeUsage
        Return Inner.GetEdmType(storeType)
    End Function

    Public Overrides Function GetStoreType(edmType As TypeUsage) As TypeUsage
        Return Inner.GetStoreType(edmType)
    End Function

    Protected Overrides Function GetDbInformation(informationType As String) As Xml.XmlReader
        Return Inner.GetInformation(informationType)
    End Function

End Class
