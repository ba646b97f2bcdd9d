Imports System.Data.Entity.Core.Objects
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports System.ServiceModel.Description
Imports System.Xml

''' <summary>
''' How the services' results go over the wire. The operations return what the contexts give: Entity
''' Framework proxies (classes in System.Data.Entity.DynamicProxies that no contract names), deferred
''' queries for the IQueryable results, and graphs in which a navigation leads back to its owner. This
''' serializer writes a proxy as its entity class, a query as the list of its rows (read back as a
''' query), and each object once (later occurrences refer to it); an entity's collection that is read
''' back (as an array) becomes a collection that can be added to. A client of the contracts needs the
''' same on its side: <see cref="Apply"/> on its endpoint.
''' </summary>
Public Class EntitySerializerBehavior
    Inherits DataContractSerializerOperationBehavior

    Public Sub New(Operation As OperationDescription)
        MyBase.New(Operation)
    End Sub

    ''' <summary>
    ''' Puts this serializer on every operation of the endpoint, in place of the default one.
    ''' </summary>
    Public Shared Sub Apply(Endpoint As ServiceEndpoint)
        For Each Operation In Endpoint.Contract.Operations
            Dim Existing = Operation.Behaviors.Find(Of DataContractSerializerOperationBehavior)()
            If Existing IsNot Nothing Then Operation.Behaviors.Remove(Existing)
            Operation.Behaviors.Add(New EntitySerializerBehavior(Operation))
        Next
    End Sub

    Public Overrides Function CreateSerializer(type As Type, name As String, ns As String, knownTypes As IList(Of Type)) As XmlObjectSerializer
        Return CreateSerializer(type, New XmlDictionary().Add(name), New XmlDictionary().Add(ns), knownTypes)
    End Function

    Public Overrides Function CreateSerializer(type As Type, name As XmlDictionaryString, ns As XmlDictionaryString, knownTypes As IList(Of Type)) As XmlObjectSerializer
        Dim Row As Type = QuerySerializer.RowType(type)
        If Row IsNot Nothing Then
            Return New QuerySerializer(Row, New CollectionsSerializer(New DataContractSerializer(GetType(List(Of )).MakeGenericType(Row), name, ns, knownTypes, Integer.MaxValue, False, True, Nothing, New ProxyDataContractResolver())))
        End If
        Return New CollectionsSerializer(New DataContractSerializer(type, name, ns, knownTypes, Integer.MaxValue, False, True, Nothing, New ProxyDataContractResolver()))
    End Function

End Class

''' <summary>
''' Writes a query (IQueryable(Of T)) as a List(Of T) of its rows and reads that list back as a query.
''' </summary>
Friend Class QuerySerializer
    Inherits XmlObjectSerializer

    Private ReadOnly _row As Type
    Private ReadOnly _list As XmlObjectSerializer

    Public Sub New(Row As Type, List As XmlObjectSerializer)
        _row = Row
        _list = List
    End Sub

    ''' <summary>
    ''' T of a declared IQueryable(Of T), else Nothing.
    ''' </summary>
    Public Shared Function RowType(type As Type) As Type
        If type.IsGenericType AndAlso type.GetGenericTypeDefinition() Is GetType(IQueryable(Of )) Then Return type.GetGenericArguments()(0)
        Return Nothing
    End Function

    Private Function ToList(Graph As Object) As Object
        If Graph Is Nothing Then Return Nothing
        Return Activator.CreateInstance(GetType(List(Of )).MakeGenericType(_row), Graph)
    End Function

    Public Overrides Sub WriteObject(writer As XmlDictionaryWriter, graph As Object)
        _list.WriteObject(writer, ToList(graph))
    End Sub

    Public Overrides Sub WriteStartObject(writer As XmlDictionaryWriter, graph As Object)
        _list.WriteStartObject(writer, ToList(graph))
    End Sub

    Public Overrides Sub WriteObjectContent(writer As XmlDictionaryWriter, graph As Object)
        _list.WriteObjectContent(writer, ToList(graph))
    End Sub

    Public Overrides Sub WriteEndObject(writer As XmlDictionaryWriter)
        _list.WriteEndObject(writer)
    End Sub

    Public Overrides Function ReadObject(reader As XmlDictionaryReader) As Object
        Return AsQuery(_list.ReadObject(reader))
    End Function

    Public Overrides Function ReadObject(reader As XmlDictionaryReader, verifyObjectName As Boolean) As Object
        Return AsQuery(_list.ReadObject(reader, verifyObjectName))
    End Function

    Public Overrides Function IsStartObject(reader As XmlDictionaryReader) As Boolean
        Return _list.IsStartObject(reader)
    End Function

    Private Shared Function AsQuery(List As Object) As Object
        If List Is Nothing Then Return Nothing
        Return Queryable.AsQueryable(DirectCast(List, IEnumerable))
    End Function

End Class

''' <summary>
''' Reads as the serializer it wraps, then gives each collection of the entities read that came as an
''' array (DataContractSerializer reads an ICollection(Of T) as a T()) a HashSet(Of T) of its items, as
''' the entity classes and Entity Framework give them, so that the service can add to it or remove from it.
''' </summary>
Friend Class CollectionsSerializer
    Inherits XmlObjectSerializer

    Private ReadOnly _inner As XmlObjectSerializer

    Public Sub New(Inner As XmlObjectSerializer)
        _inner = Inner
    End Sub

    Public Overrides Sub WriteObject(writer As XmlDictionaryWriter, graph As Object)
        _inner.WriteObject(writer, graph)
    End Sub

    Public Overrides Sub WriteStartObject(writer As XmlDictionaryWriter, graph As Object)
        _inner.WriteStartObject(writer, graph)
    End Sub

    Public Overrides Sub WriteObjectContent(writer As XmlDictionaryWriter, graph As Object)
        _inner.WriteObjectContent(writer, graph)
    End Sub

    Public Overrides Sub WriteEndObject(writer As XmlDictionaryWriter)
        _inner.WriteEndObject(writer)
    End Sub

    Public Overrides Function ReadObject(reader As XmlDictionaryReader) As Object
        Return Mended(_inner.ReadObject(reader))
    End Function

    Public Overrides Function ReadObject(reader As XmlDictionaryReader, verifyObjectName As Boolean) As Object
        Return Mended(_inner.ReadObject(reader, verifyObjectName))
    End Function

    Public Overrides Function IsStartObject(reader As XmlDictionaryReader) As Boolean
        Return _inner.IsStartObject(reader)
    End Function

    Private Shared Function Mended(Graph As Object) As Object
        Mend(Graph, New HashSet(Of Object)(New SameObject()))
        Return Graph
    End Function

    ''' <summary>
    ''' Walks the objects of the project's own types (namespace Raldano.*) once each, through their
    ''' read/write properties and the items of their collections.
    ''' </summary>
    Private Shared Sub Mend(Graph As Object, Seen As HashSet(Of Object))
        If Graph Is Nothing OrElse Graph.GetType().IsValueType OrElse TypeOf Graph Is String OrElse TypeOf Graph Is Byte() OrElse Not Seen.Add(Graph) Then Return
        If TypeOf Graph Is IEnumerable Then
            For Each Item In DirectCast(Graph, IEnumerable)
                Mend(Item, Seen)
            Next
            Return
        End If
        If Graph.GetType().Namespace Is Nothing OrElse Not Graph.GetType().Namespace.StartsWith("Raldano.") Then Return
        For Each Member In Graph.GetType().GetProperties(BindingFlags.Public Or BindingFlags.Instance)
            If Not Member.CanRead OrElse Not Member.CanWrite OrElse Member.GetIndexParameters().Length > 0 Then Continue For
            Dim Value As Object = Member.GetValue(Graph)
            If TypeOf Value Is Array AndAlso Member.PropertyType.IsInterface AndAlso Member.PropertyType.IsGenericType Then
                Value = Activator.CreateInstance(GetType(HashSet(Of )).MakeGenericType(Member.PropertyType.GetGenericArguments()(0)), Value)
                Member.SetValue(Graph, Value)
            End If
            Mend(Value, Seen)
        Next
    End Sub

    Private Class SameObject
        Implements IEqualityComparer(Of Object)

        Public Overloads Function Equals(x As Object, y As Object) As Boolean Implements IEqualityComparer(Of Object).Equals
            Return x Is y
        End Function

        Public Overloads Function GetHashCode(obj As Object) As Integer Implements IEqualityComparer(Of Object).GetHashCode
            Return RuntimeHelpers.GetHashCode(obj)
        End Function
    End Class

End Class
