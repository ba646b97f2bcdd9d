' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/AdminUnitsLevelNameView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
''' <summary>
''' Pairs a LevelNumber with its LevelName, alongside ClusterCode and PropertyCode.
''' </summary>
Public Class AdminUnitsLevelNameView
    Public Property ClusterCode As String
    Public Property PropertyCode As String

    Public Property LevelNumber As Integer
    Public Property LevelName As String

End Class
End Namespace
