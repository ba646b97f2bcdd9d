' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/UserMenuRightsView.vb (the sibling line's report view), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews
    ''' <summary>
    ''' One row for each user and menu item, with the item's place in the menu tree and the user's
    ''' add, edit, delete and view flags.
    ''' </summary>
    Public Class UserMenuRightsView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property ID As String
        Public Property Name As String

        Public Property Active As Boolean
        Public Property MenuIndex As Int32
        Public Property MenuName As String
        Public Property MenuText As String
        Public Property ModuleName As String
        ''' <summary>
        ''' Nullable, so Nothing marks a row with no parent index set. ParentMenuName is a separate
        ''' string and is not looked up from it.
        ''' </summary>
        Public Property ParentMenuIndex As Int32?
        Public Property MenuLevel As String
        Public Property CanAdd As Boolean
        Public Property CanEdit As Boolean
        Public Property CanDelete As Boolean
        Public Property CanView As Boolean

        Public Property ParentMenuName As String


    End Class

End Namespace
