' Describes one outbound interface line by interface code and LinePosition, with an
' InterfaceLineType. Each new Line creates its LineDetails list empty, so callers can add to it
' without a null check.
Imports Raldano.Bayan.Entities.Extensions.SystemViews

Namespace Bayan.Entities.Extensions.Views.Setup.ExternalInterface.Outbound
    Public Class Line
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property InterfaceCode As String
        Public Property LinePosition As Integer 'Line Identifier
        Public Property LineType As InterfaceLineType
        Public Property LineDetails As New List(Of LineDetail)

    End Class
End Namespace
