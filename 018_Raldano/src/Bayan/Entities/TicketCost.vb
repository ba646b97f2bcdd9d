' Records a ticket Cost per property for one combination of SectorCode, ClassCode and
' AgeGroupCode, beside references to TicketSector, TicketClass and AgeGroup. Cost reads 0 when
' unset.
Imports System.ComponentModel.DataAnnotations

Namespace Bayan.Entities
    Public Class TicketCost
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property SectorCode As String
        Public Property ClassCode As String
        Public Property AgeGroupCode As String
        Public Property Cost As Decimal

        Public Overridable Property AgeGroup As AgeGroup
        Public Overridable Property TicketClass As TicketClass
        Public Overridable Property TicketSector As TicketSector
    End Class
End Namespace
