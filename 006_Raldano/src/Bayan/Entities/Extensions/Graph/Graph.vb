Namespace Bayan.Entities.Extensions.Graph

''' <summary>
''' Holds vertices keyed by the property named in KeyFieldName. Each arc is stored on its source
''' vertex's Dependencies, so Vertices can be passed straight to
''' StronglyConnectedComponentFinder.DetectCycle.
''' </summary>
Public Class Graph(Of T)


    Public Property KeyFieldName As String

    Dim _Vertices As New List(Of Vertex(Of T))
    ''' <summary>
    ''' Returns the live list, so anything a caller adds or removes changes the graph itself.
    ''' </summary>
    Public ReadOnly Property Vertices As List(Of Vertex(Of T))
        Get
            Return _Vertices
        End Get
    End Property


    Sub New(pmKeyFieldName As String)
        KeyFieldName = pmKeyFieldName
    End Sub

    ''' <summary>
    ''' Add node to graph
    ''' </summary>
    ''' <param name="NodeContent"></param>
    Public Sub AddNode(ByRef NodeContent As T)
        Dim v As New Vertex(Of T)
        ' Reads the key by reflection on the content's runtime type, so KeyFieldName must name a
        ' public property there. The value is kept as a String ID, and a duplicate key is not
        ' rejected.
        v.ID = NodeContent.GetType.GetProperty(KeyFieldName).GetValue(NodeContent)
        v.Value = NodeContent
        Vertices.Add(v)
    End Sub

    ''' <summary>
    ''' Add multiple nodes to graph
    ''' </summary>
    ''' <param name="Contents"></param>
    Public Sub AddNodes(ByRef Contents As List(Of T))
        For Each Node In Contents
            AddNode(Node)
        Next
    End Sub


    ''' <summary>
    ''' Addd edge between from one node to another one
    ''' </summary>
    ''' <param name="fromContent"></param>
    ''' <param name="ToContent"></param>
    Public Sub AddArc(fromContent As T, ToContent As T)
        Dim lPrp As System.Reflection.PropertyInfo

        lPrp = GetType(T).GetProperty(KeyFieldName)

        Dim FromVertix As Object = Nothing
        Dim ToVertix As Object = Nothing
        ' Linear scan over all vertices. If two vertices share an ID, the first match is used for
        ' each end.
        For Each v In _Vertices
            If FromVertix Is Nothing AndAlso v.ID = lPrp.GetValue(fromContent) Then FromVertix = v
            If ToVertix Is Nothing AndAlso v.ID = lPrp.GetValue(ToContent) Then ToVertix = v
            If Not FromVertix Is Nothing And Not ToVertix Is Nothing Then
                Exit For
            End If
        Next
        ' Both ends must already have been added with AddNode, otherwise no arc is recorded.
        If FromVertix Is Nothing Or ToVertix Is Nothing Then
            Throw New InvalidValueException()
        End If
        ' Arcs point from source to target, and repeating a call adds the same arc again. Linking
        ' a content to itself makes a self-arc, which IsCycle treats as a cycle.
        FromVertix.Dependencies.Add(ToVertix)
    End Sub

End Class

End Namespace
