Imports System.Runtime.CompilerServices

Namespace Bayan.Entities.Extensions.Business

    Public Module ProjectExtension

        ''' <summary>
        ''' A new T whose writable properties are set from the readable properties of the same
        ''' name and a compatible type on Source.
        ''' </summary>
        <Extension()>
        Public Function Project(Of T As New)(Source As Object) As T
            Dim Result As New T
            If Source Is Nothing Then Return Result
            Dim SourceType = Source.GetType
            For Each Target In GetType(T).GetProperties()
                If Not Target.CanWrite OrElse Target.GetIndexParameters.Length > 0 Then Continue For
                Dim From = SourceType.GetProperty(Target.Name)
                If From Is Nothing OrElse Not From.CanRead OrElse From.GetIndexParameters.Length > 0 Then Continue For
                If Not Target.PropertyType.IsAssignableFrom(From.PropertyType) Then Continue For
                Target.SetValue(Result, From.GetValue(Source, Nothing), Nothing)
            Next
            Return Result
        End Function

    End Module

End Namespace
