' Wraps a single function-key string. The shared GetAll supplies the fixed set of keys.
Option Explicit On
Option Strict On

Imports Raldano.Daltedex.Entities

Namespace Daltedex.Entities.Extensions.AnonymousTypes

    Public Class TKFunctionKey

        Public Sub New(pmTKFunctionKey As String)
            Me.TKFunctionKey = pmTKFunctionKey
        End Sub

        ''' <summary>
        ''' GetAll is Shared, so no instance is needed. Each call returns a new list of three keys
        ''' in a fixed order, so callers may change it freely.
        ''' </summary>
        Public Shared Function GetAll() As List(Of TKFunctionKey)
            Dim Result As New List(Of TKFunctionKey)

            Result.Add(New TKFunctionKey("B"))
            Result.Add(New TKFunctionKey("C"))
            Result.Add(New TKFunctionKey("D"))

            Return Result
        End Function

        Public Property TKFunctionKey As String

    End Class
End Namespace
