Imports Raldano.Bayan.Business.Reports.ReportViews
Imports Raldano.Bayan.Entities.Extensions.SystemViews.Rights

Namespace Bayan.Business.Reports

Partial Public MustInherit Class BayanReportBase

    ''' <summary>
    ''' The menu rights of each holder (ID, name, active, rights bit string), one row per Bayan menu
    ''' with the rights the holder's bit string gives on it; without ShowAll only the menus with a
    ''' right.
    ''' </summary>
    Protected Function MenuRightsRows(Holders As IEnumerable(Of Tuple(Of String, String, Boolean, String)), ShowAll As Boolean) As List(Of UserMenuRightsView)
        ' Rows come out grouped by holder in the order Holders yields them, then in the order
        ' GetBayanMenus returns the menus for that holder's bit string.
        Dim Rows As New List(Of UserMenuRightsView)
        For Each H In Holders
            For Each M In SystemMenu.GetBayanMenus(H.Item4)
                ' A menu with no MenuRights gets a new MenuRights, so the flag reads below never
                ' touch Nothing, and with ShowAll such a menu still produces a row.
                Dim Rights = If(M.MenuRights, New MenuRights)
                ' Without ShowAll, a menu is skipped only when all four flags (view, add, edit,
                ' delete) are false.
                If Not ShowAll AndAlso Not (Rights.CanView OrElse Rights.CanAdd OrElse Rights.CanEdit OrElse Rights.CanDelete) Then Continue For
                Rows.Add(New UserMenuRightsView With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .ID = H.Item1, .Name = H.Item2, .Active = H.Item3,
                         .MenuIndex = M.MenuIndex, .MenuName = M.MenuName, .MenuText = M.MenuText, .ModuleName = M.ModuleName, .ParentMenuIndex = M.ParentMenuIndex,
                         .MenuLevel = M.MenuLevel, .CanAdd = Rights.CanAdd, .CanEdit = Rights.CanEdit, .CanDelete = Rights.CanDelete, .CanView = Rights.CanView,
                         .ParentMenuName = If(M.ParentMenu Is Nothing, Nothing, M.ParentMenu.MenuText)})
            Next
        Next
        Return Rows
    End Function

    ''' <summary>
    ''' The menu rights as levels: per holder and menu (its chain of up to four parent menus), one
    ''' row per right (A add, E edit, D delete, V view) with "1" where granted, else "0".
    ''' </summary>
    Protected Function MenuRightsLevelRows(Rows As List(Of UserMenuRightsView)) As List(Of MenuRightsLevelView)
        ' Maps each MenuIndex to the first row carrying it, whichever holder that row belongs to,
        ' so a parent can be found only if some holder has a row for that menu. Without ShowAll, a
        ' parent with no rights may be absent, and the chain then stops below it.
        Dim Texts = Rows.GroupBy(Function(R) R.MenuIndex).ToDictionary(Function(G) G.Key, Function(G) G.First())
        Dim Result As New List(Of MenuRightsLevelView)
        For Each R In Rows
            Dim Chain As New List(Of UserMenuRightsView)
            Dim Current = R
            ' The cap of four keeps a row and at most its three nearest parents, and it also ends
            ' the walk if parents loop. For menus A>B>C>D>E, E gives [B, C, D, E] and A is
            ' dropped.
            While Current IsNot Nothing AndAlso Chain.Count < 4
                ' Inserting at the front puts the topmost parent reached at index 0, which becomes
                ' level 1.
                Chain.Insert(0, Current)
                Current = If(Current.ParentMenuIndex.HasValue AndAlso Texts.ContainsKey(Current.ParentMenuIndex.Value), Texts(Current.ParentMenuIndex.Value), Nothing)
            End While
            ' Each source row becomes four level rows, one per right code.
            For Each RightCode In New String() {"A", "E", "D", "V"}
                ' Only the flag that matches the current code counts, so "E" reads CanEdit alone.
                Dim Granted = (RightCode = "A" AndAlso R.CanAdd) OrElse (RightCode = "E" AndAlso R.CanEdit) OrElse (RightCode = "D" AndAlso R.CanDelete) OrElse (RightCode = "V" AndAlso R.CanView)
                Dim Row As New MenuRightsLevelView With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .ID = R.ID, .Name = R.Name,
                    .RecordTypeCode = RightCode, .RecordTypeName = Lexicon.GetLexiconText(If(RightCode = "A", "CanAdd", If(RightCode = "E", "CanEdit", If(RightCode = "D", "CanDelete", "CanView")))),
                    .CanAdd = R.CanAdd, .CanEdit = R.CanEdit, .CanDelete = R.CanDelete, .CanView = R.CanView, .Value = If(Granted, "1", "0")}
                ' Chain always holds R itself, so level 1 is always filled; for a top-level menu,
                ' level 1 is the menu.
                Row.Level1MenuIndex = Chain(0).MenuIndex : Row.Level1MenuName = Chain(0).MenuText
                ' In a single-line If, both statements after Then are conditional, so index and
                ' name are set together or not at all.
                If Chain.Count > 1 Then Row.Level2MenuIndex = Chain(1).MenuIndex : Row.Level2MenuName = Chain(1).MenuText
                If Chain.Count > 2 Then Row.Level3MenuIndex = Chain(2).MenuIndex : Row.Level3MenuName = Chain(2).MenuText
                If Chain.Count > 3 Then Row.Level4MenuIndex = Chain(3).MenuIndex : Row.Level4MenuName = Chain(3).MenuText
                Result.Add(Row)
            Next
        Next
        Return Result
    End Function

End Class

Partial Public Class MenuRightsByRoleReport

    ''' <summary>The property's roles with the menu rights their bit strings give.</summary>
    Private Function GetMenuRightsByRules() As List(Of UserMenuRightsView)
        Dim Roles = DataContext.Set(Of Entities.Role)().Where(Function(R) R.ClusterCode = ClusterCode And R.PropertyCode = PropertyCode).ToList()
        ' The tuple order matches MenuRightsRows: ID, name, active flag, rights bit string.
        ' Ordering happens in memory on the numeric RoleID, before it is turned into a string.
        Return MenuRightsRows(Roles.OrderBy(Function(R) R.RoleID).Select(Function(R) Tuple.Create(R.RoleID.ToString(), If(DisplayAlternateNames, R.RoleNameAlternate, R.RoleName), R.Active, R.RoleMenuRights)), ShowAllMenu)
    End Function

    ''' <summary>
    ''' The levels depend on ShowAllMenu, because the parents they can reach come only from the rows
    ''' MenuRightsRows kept.
    ''' </summary>
    Private Function GetMenuRightsLevelsByRules() As List(Of MenuRightsLevelView)
        Return MenuRightsLevelRows(GetMenuRightsByRules())
    End Function

End Class

Partial Public Class MenuRightsByUserGroupReport

    ''' <summary>The property's user (permission) groups with the menu rights their bit strings give.</summary>
    Private Function GetMenuRightsByUserGroups() As List(Of UserMenuRightsView)
        Dim Groups = DataContext.Set(Of Entities.PermissionGroup)().Where(Function(G) G.ClusterCode = ClusterCode And G.PropertyCode = PropertyCode).ToList()
        ' Permission groups are always passed as active (True), since no active flag is read from
        ' the group.
        Return MenuRightsRows(Groups.OrderBy(Function(G) G.GroupID).Select(Function(G) Tuple.Create(G.GroupID.ToString(), If(DisplayAlternateNames, G.GroupNameAlternate, G.GroupName), True, G.GroupMenuRights)), ShowAllMenu)
    End Function

    Private Function GetMenuRightsLevelsByUserGroups() As List(Of MenuRightsLevelView)
        Return MenuRightsLevelRows(GetMenuRightsByUserGroups())
    End Function

End Class

End Namespace
