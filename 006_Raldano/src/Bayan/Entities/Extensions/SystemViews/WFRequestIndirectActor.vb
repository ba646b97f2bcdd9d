' Supplies a fixed, in-memory table of indirect-actor rows instead of reading them from storage.
' GetAll creates new objects on every call, so a caller may change the returned list without
' affecting later calls. For ActorID 1 through 6 it pairs each actor with DesignationID 1 and then
' DesignationID 2, numbering the rows one after another. It then appends two more DesignationID 2
' rows for ActorID 1.
Imports Raldano.Bayan.Resources

Namespace Bayan.Entities.Extensions.SystemViews
    ''' <summary>
    ''' Represents the system Views structure for RequestIndirectActor
    ''' </summary>
    Public Class WFRequestIndirectActor

#Region " Properties "
        ''' <summary>
        ''' Row key; GetAll assigns 1 to 14 in list order, and no two rows share a value.
        ''' </summary>
        Public Property IndirectActorID As Int32
        Public Property ActorID As Int32
        Public Property DesignationID As Int32
#End Region

#Region " Public Methods "
        ''' <summary>
        ''' Returns 14 rows. In the paired block the numbering is IndirectActorID = 2 × ActorID − 1
        ''' for DesignationID 1 and 2 × ActorID for DesignationID 2, so ActorID 4 gets rows 7 and 8.
        ''' </summary>
        Public Shared Function GetAll() As List(Of WFRequestIndirectActor)
            Dim NewList As New List(Of WFRequestIndirectActor)
            Dim NewEntity As WFRequestIndirectActor


            ' A new instance is created before each entry; reusing the previous one would leave
            ' every list slot pointing at one object that holds only the last values.
            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 1
            NewEntity.ActorID = 1 'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 2
            NewEntity.ActorID = 1 'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 3
            NewEntity.ActorID = 2 'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 4
            NewEntity.ActorID = 2 'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 5
            NewEntity.ActorID = 3 'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 6
            NewEntity.ActorID = 3 'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 7
            NewEntity.ActorID = 4  'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 8
            NewEntity.ActorID = 4  'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 9
            NewEntity.ActorID = 5  'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 10
            NewEntity.ActorID = 5  'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 1
            NewEntity.IndirectActorID = 11
            NewEntity.ActorID = 6  'Director
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 12
            NewEntity.ActorID = 6  'StrarShipManager
            NewList.Add(NewEntity)

            'for the SuperVisor
            NewEntity = New WFRequestIndirectActor()
            ' Rows 13 and 14 carry the same ActorID and DesignationID as row 2, so only
            ' IndirectActorID tells these three apart, and filtering on ActorID 1 with
            ' DesignationID 2 yields three rows.
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 13
            NewEntity.ActorID = 1  'StrarShipManager
            NewList.Add(NewEntity)

            NewEntity = New WFRequestIndirectActor()
            NewEntity.DesignationID = 2
            NewEntity.IndirectActorID = 14
            NewEntity.ActorID = 1  'StrarShipManager
            NewList.Add(NewEntity)

            ' The list is built in ascending IndirectActorID order, so for this list index =
            ' IndirectActorID − 1.
            Return NewList
        End Function
#End Region

    End Class
End Namespace
