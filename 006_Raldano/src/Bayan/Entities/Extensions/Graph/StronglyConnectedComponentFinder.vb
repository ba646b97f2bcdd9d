Namespace Bayan.Entities.Extensions.Graph

''' <summary>
''' Runs Tarjan's strongly connected components algorithm and writes each vertex's Index and LowLink
''' as it goes. A component is emitted only after every component reachable from it, so dependencies
''' come out before the vertices that depend on them.
''' </summary>
Public Class StronglyConnectedComponentFinder(Of T)

    Private stronglyConnectedComponents As StronglyConnectedComponentList(Of T)
    Private stack As Stack(Of Vertex(Of T))
    Private index As Integer

    Public Function DetectCycle(ByVal graph As IEnumerable(Of Vertex(Of T))) As StronglyConnectedComponentList(Of T)
        ' The result, stack and counter are reset on each call, but vertex numbering is not reset.
        stronglyConnectedComponents = New StronglyConnectedComponentList(Of T)()
        Me.index = 0
        stack = New Stack(Of Vertex(Of T))()

        For Each v As Vertex(Of T) In graph
            ' Index -1 marks an unvisited vertex. Vertices numbered by an earlier run are skipped,
            ' so a second run over the same vertices returns an empty list.
            If v.Index < 0 Then
                StrongConnect(v)
            End If
        Next

        Return stronglyConnectedComponents
    End Function

    Private Sub StrongConnect(ByVal v As Vertex(Of T))
        v.Index = index
        v.LowLink = index
        index += 1
        stack.Push(v)

        For Each d As Vertex(Of T) In v.Dependencies
            If d.Index < 0 Then
                StrongConnect(d)
                v.LowLink = Math.Min(v.LowLink, d.LowLink)
            ElseIf stack.Contains(d) Then
                ' An arc back to a vertex still on the stack lowers LowLink. For example,
                ' A(0)→B(1)→A gives B a LowLink of 0, so B is popped together with A.
                v.LowLink = Math.Min(v.LowLink, d.Index)
            End If
        Next

        ' Only a root whose LowLink equals its own Index closes a component, and it takes every
        ' vertex pushed since that root.
        If v.LowLink = v.Index Then
            Dim component As StronglyConnectedComponent(Of T) = New StronglyConnectedComponent(Of T)()
            Dim w As Vertex(Of T)

            Do
                w = stack.Pop()
                component.Add(w)
            Loop While v IsNot w

            stronglyConnectedComponents.Add(component)
        End If
    End Sub
End Class
End Namespace
