Namespace Daltedex.Entities
''' <summary>
''' A destination that a mission on the attendance sheet goes to. Read by
''' 008_Raldano/src/Daltedex/Business/TK/TK.Queries.vb; mapped as the table MissionDestinations.
''' </summary>
Public Class MissionDestination
    Public Property MissionDestinationCode As String
    Public Property MissionDestinationName As String
    Public Property MissionDestinationNameAlternate As String
End Class
End Namespace
