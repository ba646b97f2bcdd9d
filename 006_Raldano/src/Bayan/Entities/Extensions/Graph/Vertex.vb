Namespace Bayan.Entities.Extensions.Graph

''' <summary>
''' One node of a graph. It carries the content, its outgoing arcs, and the bookkeeping numbers the
''' component finder writes.
''' </summary>
Public Class Vertex(Of T)
    Inherits Object

    ''' <summary>
    ''' Filled by Graph.AddNode from the content's key property, and compared as a String in AddArc.
    ''' </summary>
    Public ID As String


    Public Sub New()
        ' -1 means not yet visited, which DetectCycle needs in order to start a search from this
        ' vertex.
        Index = -1
        Dependencies = New List(Of Vertex(Of T))()
    End Sub

    Public Sub New(ByVal value As T)
        Me.New()
        Me.Value = value
    End Sub

    Public Sub New(ByVal dependencies As IEnumerable(Of Vertex(Of T)))
        Me.Index = -1
        ' Copies the given sequence into a new List, so later changes to the source sequence do
        ' not affect this vertex.
        Me.Dependencies = dependencies.ToList()
    End Sub

    Public Sub New(ByVal value As T, ByVal dependencies As IEnumerable(Of Vertex(Of T)))
        Me.New(dependencies)
        Me.Value = value
    End Sub

    ''' <summary>
    ''' Order in which the finder reached this vertex, counted from 0.
    ''' </summary>
    Friend Property Index() As Integer
        Get
            Return Me.m_Index
        End Get
        Set(ByVal Value As Integer)
            Me.m_Index = Value
        End Set
    End Property
    Private m_Index As Integer

    ''' <summary>
    ''' Smallest Index reachable from this vertex through vertices still on the finder's stack.
    ''' </summary>
    Friend Property LowLink() As Integer
        Get
            Return Me.m_LowLink
        End Get
        Set(ByVal Value As Integer)
            Me.m_LowLink = Value
        End Set
    End Property
    Private m_LowLink As Integer

    Public Property Value() As T
        Get
            Return Me.m_Value
        End Get
        Set(ByVal Value As T)
            Me.m_Value = Value
        End Set
    End Property
    Private m_Value As T

    ''' <summary>
    ''' Outgoing arcs. AddArc appends to this collection, and both StrongConnect and IsCycle read
    ''' it.
    ''' </summary>
    Public Property Dependencies() As ICollection(Of Vertex(Of T))
        Get
            Return Me.m_Dependencies
        End Get
        Set(ByVal Value As ICollection(Of Vertex(Of T)))
            Me.m_Dependencies = Value
        End Set
    End Property
    Private m_Dependencies As ICollection(Of Vertex(Of T))

End Class

End Namespace
