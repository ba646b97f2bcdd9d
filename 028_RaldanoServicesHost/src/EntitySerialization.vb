Imports System.Data.Entity.Core.Objects
Imports System.Runtime.Serialization
Imports System.ServiceModel.Description
Imports System.Xml

''' <summary>
''' How the services' results go over the wire. The operations return what the contexts give: Entity
''' Framework proxies (classes in System.Data.Entity.DynamicProxies that no contract names), deferred
''' queries for the IQueryable results, and graphs in which a navigation leads back to its owner. This
''' serializer writes a proxy as its entity class, a query as the list of its rows (read back as a
''' query), and each object once (later occurrences refer to it). A client of the contracts needs the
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
            Return New QuerySerializer(Row, New DataContractSerializer(GetType(List(Of )).MakeGenericType(Row), name, ns, knownTypes, Integer.MaxValue, False, True, Nothing, New ProxyDataContractResolver()))
        End If
        Return New DataContractSerializer(type, name, ns, knownTypes, Integer.MaxValue, False, True, Nothing, New ProxyDataContractResolver())
    End Function

End Class

''' <summary>
''' Writes a query (IQueryable(Of T)) as a List(Of T) of its rows and reads that list back as a query.
''' </summary>
Friend Class QuerySerializer
    Inherits XmlObjectSerializer

    Private ReadOnly _row As Type
    Private ReadOnly _list As DataContractSerializer

    Public Sub New(Row As Type, List As DataContractSerializer)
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
