' Lists ticket sectors per property and collects the employees, ticket costs and movement
' entitlements that reference each sector, in the same shape as TicketClass. The constructor
' starts all four collections empty.
Namespace Bayan.Entities
Public Class TicketSector
    Public Sub New()
        Employees = New HashSet(Of Employee)()
        TicketCosts = New HashSet(Of TicketCost)()
        EmployeeMovementTicketEntitlements_NewTicketSectorCode = New HashSet(Of EmployeeMovementTicketEntitlement)()
        EmployeeMovementTicketEntitlements_OldTicketSectorCode = New HashSet(Of EmployeeMovementTicketEntitlement)()
    End Sub
    ''' <summary>
    ''' The empty parentheses after each property name are an empty parameter list and change
    ''' nothing about the property.
    ''' </summary>
    Public Property ClusterCode() As String
    Public Property PropertyCode() As String
    Public Property SectorCode() As String
    Public Property SectorName() As String
    Public Property SectorNameAlternate() As String
    Public Overridable Property Employees() As ICollection(Of Employee)
    Public Overridable Property TicketCosts() As ICollection(Of TicketCost)
    Public Overridable Property [Property]() As [Property]
    ''' <summary>
    ''' The New and Old entitlement collections hold the same type in two roles, split by the
    ''' NewTicketSectorCode and OldTicketSectorCode suffixes.
    ''' </summary>
    Public Overridable Property EmployeeMovementTicketEntitlements_NewTicketSectorCode() As ICollection(Of EmployeeMovementTicketEntitlement)
    Public Overridable Property EmployeeMovementTicketEntitlements_OldTicketSectorCode() As ICollection(Of EmployeeMovementTicketEntitlement)
End Class
End Namespace
