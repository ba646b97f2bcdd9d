Namespace Bayan.Entities.Extensions.Graph

''' <summary>
''' Holds the vertices of one component in the order DetectCycle pops them off its stack.
''' </summary>
Public Class StronglyConnectedComponent(Of T)
    Implements IEnumerable(Of Vertex(Of T))

    Private list As LinkedList(Of Vertex(Of T))


    Public Sub New()
        list = New LinkedList(Of Vertex(Of T))()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of Vertex(Of T)))
        list = New LinkedList(Of Vertex(Of T))(collection)
    End Sub

    Public Sub Add(ByVal vertex As Vertex(Of T))
        list.AddLast(vertex)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return list.Count
        End Get
    End Property

    Private Function GetEnumerator0() As IEnumerator Implements IEnumerable.GetEnumerator
        Return list.GetEnumerator()
    End Function

    Public ReadOnly Property IsCycle() As Boolean
        Get
            ' A component is a cycle if it has two or more vertices, or if it has one vertex with
            ' an arc to itself. For example, {A} with A→A is a cycle, but a lone {B} with no
            ' self-arc is not.
            Return list.Count > 1 OrElse list.Any(Function(v) v.Dependencies.Contains(v))
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator(Of Vertex(Of T)) Implements IEnumerable(Of Vertex(Of T)).GetEnumerator
        Return list.GetEnumerator()
    End Function

End Class
End Namespace
