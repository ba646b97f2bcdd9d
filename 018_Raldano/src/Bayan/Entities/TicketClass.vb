' Lists ticket classes per property and collects the employees, ticket costs and movement
' entitlements that reference each class. The constructor starts all four collections empty.
Imports System.Collections.Generic
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
    Public Class TicketClass
        Public Sub New()
            Me.Employees = New HashSet(Of Employee)
            Me.TicketCosts = New HashSet(Of TicketCost)
            Me.EmployeeMovementTicketEntitlements_NewTicketClassCode = New HashSet(Of EmployeeMovementTicketEntitlement)
            Me.EmployeeMovementTicketEntitlements_OldTicketClassCode = New HashSet(Of EmployeeMovementTicketEntitlement)
        End Sub

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property ClassCode As String
        Public Property ClassName As String
        Public Property ClassNameAlternate As String

        Public Overridable Property Employees As ICollection(Of Employee)
        Public Overridable Property TicketCosts As ICollection(Of TicketCost)
        Public Overridable Property [Property] As [Property]
        ''' <summary>
        ''' The two EmployeeMovementTicketEntitlement collections hold the same entity type in two
        ''' roles, split by the NewTicketClassCode and OldTicketClassCode suffixes. One class can
        ''' therefore appear on either side of an entitlement.
        ''' </summary>
        Public Overridable Property EmployeeMovementTicketEntitlements_NewTicketClassCode As ICollection(Of EmployeeMovementTicketEntitlement)
        Public Overridable Property EmployeeMovementTicketEntitlements_OldTicketClassCode As ICollection(Of EmployeeMovementTicketEntitlement)
    End Class
End Namespace
