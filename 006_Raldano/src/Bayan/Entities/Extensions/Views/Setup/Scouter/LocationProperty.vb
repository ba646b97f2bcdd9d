' Pairs a location with a property code and its names, with a Selected flag that is False for each
' new instance.
Namespace Bayan.Entities.Extensions.Views.Setup.Scouter

    Public Class LocationProperty
        Public Property ClusterCode As String
        Public Property LocationID As Integer
        Public Property PropertyCode As String
        Public Property PropertyName As String
        Public Property PropertyNameAlternate As String
        Public Property Selected As Boolean
    End Class

End Namespace
