Namespace Bayan.Entities.Extensions.Graph

''' <summary>
''' Keeps the components in the order the finder added them, and splits them into cycles and
''' non-cycles through IsCycle.
''' </summary>
Public Class StronglyConnectedComponentList(Of T)
    Implements IEnumerable(Of StronglyConnectedComponent(Of T))

    ''' <summary>
    ''' The field is private, so components can only be added through Add or the constructor.
    ''' </summary>
    Private collection As LinkedList(Of StronglyConnectedComponent(Of T))

    Public Sub New()
        collection = New LinkedList(Of StronglyConnectedComponent(Of T))()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of StronglyConnectedComponent(Of T)))
        Me.collection = New LinkedList(Of StronglyConnectedComponent(Of T))(collection)
    End Sub

    Public Sub Add(ByVal scc As StronglyConnectedComponent(Of T))
        collection.AddLast(scc)
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return collection.Count
        End Get
    End Property

    Private Function GetEnumerator0() As IEnumerator Implements IEnumerable.GetEnumerator
        Return collection.GetEnumerator()
    End Function

    ''' <summary>
    ''' Lazy query: IsCycle is checked again each time the result is enumerated, so later changes to
    ''' the components show up.
    ''' </summary>
    Public Function IndependentComponents() As IEnumerable(Of StronglyConnectedComponent(Of T))
        ' A single-vertex component without a self-arc has no cyclic dependency, so it counts as
        ' independent.
        Return From c As StronglyConnectedComponent(Of T) In Me Where Not c.IsCycle
    End Function

    Public Function Cycles() As IEnumerable(Of StronglyConnectedComponent(Of T))
        ' Each returned component is a group of vertices that all depend on one another, directly
        ' or through the others in the group.
        Return From c As StronglyConnectedComponent(Of T) In Me Where c.IsCycle
    End Function

    Public Function GetEnumerator() As IEnumerator(Of StronglyConnectedComponent(Of T)) Implements IEnumerable(Of StronglyConnectedComponent(Of T)).GetEnumerator
        Return collection.GetEnumerator()
    End Function

End Class

End Namespace
