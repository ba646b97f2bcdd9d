' A plain property bag for one report row, pairing an ID and Name with a four-level menu path, a
' record type, add/view/edit/delete flags and a string Value; it holds no logic of its own.
Namespace Bayan.Business.Reports.ReportViews
Public Class MenuRightsLevelView
    Public Property PropertyCode As String
    Public Property ClusterCode As String
    Public Property ID As String
    Public Property Name As String
    ''' <summary>
    ''' Each of the four menu levels is stored as an index paired with its name.
    ''' </summary>
    Public Property Level1MenuIndex As Integer
    Public Property Level1MenuName As String
    Public Property Level2MenuIndex As Integer
    Public Property Level2MenuName As String
    Public Property Level3MenuIndex As Integer
    Public Property Level3MenuName As String
    Public Property Level4MenuIndex As Integer
    Public Property Level4MenuName As String
    Public Property RecordTypeCode As String
    Public Property RecordTypeName As String
    Public Property CanAdd As Boolean
    Public Property CanView As Boolean
    Public Property CanEdit As Boolean
    Public Property CanDelete As Boolean
    Public Property Value As String
End Class
End Namespace
