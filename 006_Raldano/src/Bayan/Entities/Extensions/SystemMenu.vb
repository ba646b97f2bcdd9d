' Builds navigation menu entries from records of an XML system table, each identified by an Index
' attribute. The constructor reads a record's attributes and takes its display text from the menu
' resources by Name. It also builds the entry's rights from the rights bit string and recursively
' builds its parent entry. The shared functions read all records and construct one entry each,
' optionally filtering by module name or by the record's top-level XML group. SubMenuItems
' rebuilds the child entries from the record's child elements on every access.
Imports Raldano.Bayan.Resources
Imports System.Xml.Linq
Namespace Bayan.Entities.Extensions
  Namespace SystemViews
    Namespace Rights
      Public Class SystemMenu
        Public Property MenuIndex As Integer
        Public Property MenuName As String
        Public Property MenuText As String
        Public Property ModuleName As String
        Public Property NavigateUrl As String
        Public Property ImageClass As String
        Public Property ParentMenuIndex As Integer?
        Public Property RightsBitString As String
        Public Property ParentMenu As SystemMenu
        Public Property MenuRights As MenuRights
        Public Property MenuLevel As String

        Public ReadOnly Property SubMenuItems As List(Of SystemMenu)
          Get
            ' Not cached: each read rereads the table and constructs every child, and each child
            ' in turn constructs its own parent chain.
            Return GetSubMenusItems(MenuIndex, RightsBitString)
          End Get
        End Property

        Public Sub New()

        End Sub
        ''' <summary>
        ''' Fills a single System Menu item based on the provided Menu Index
        ''' </summary>
        ''' <param name="pmMenuIndex"></param>
        ''' <param name="pmRightsBitString"></param>
        ''' <remarks></remarks>
        Public Sub New(pmMenuIndex As Integer, pmRightsBitString As String)
          ' Index -1 yields a blank entry: only MenuIndex is set, and no lookups, parent building
          ' or rights building happen.
          If pmMenuIndex = -1 Then
            MenuIndex = -1
          Else
            Dim xmlType As XmlType = Resources.XmlType.SystemTable
            Dim resourceType As ResourceType = Resources.ResourceType.Menus
            Dim ParentMenuIndexValue As Object
            Dim MenuRights As MenuRights

            MenuIndex = pmMenuIndex
            MenuName = ResourceManager.GetXMLAttribute(xmlType, "Name", "Index", pmMenuIndex)
            NavigateUrl = ResourceManager.GetXMLAttribute(xmlType, "NavigateUrl", "Index", pmMenuIndex)
            ImageClass = ResourceManager.GetXMLAttribute(xmlType, "ImageClass", "Index", pmMenuIndex)
            ' Indexes 0 to 5 reuse their Name as ModuleName, so index 3 never reads the ModuleName
            ' attribute, while index 6 does.
            Select Case pmMenuIndex
              Case 0 To 5
                ModuleName = MenuName
              Case Else
                ModuleName = ResourceManager.GetXMLAttribute(xmlType, "ModuleName", "Index", pmMenuIndex)
            End Select
            MenuText = ResourceManager.GetResourceValue(resourceType, MenuName)
            RightsBitString = pmRightsBitString
            MenuLevel = ResourceManager.GetXMLAttribute(xmlType, "MenuLevel", "Index", pmMenuIndex)
            ParentMenuIndexValue = ResourceManager.GetXMLAttribute(xmlType, "ParentMenuIndex", "Index", pmMenuIndex)
            ' ParentMenuIndex stays Nothing unless the attribute has text; text "7" becomes 7.
            If ParentMenuIndexValue IsNot Nothing AndAlso ParentMenuIndexValue <> "" Then ParentMenuIndex = CInt(ParentMenuIndexValue)

            ' Recurses up the hierarchy with the same rights string until a record has no parent
            ' index, so a deep entry repeats the full lookups once per ancestor.
            If ParentMenuIndex IsNot Nothing Then ParentMenu = New SystemMenu(ParentMenuIndex, pmRightsBitString)
            MenuRights = New MenuRights
            ' Rights are resolved from this entry's index and the caller's bit string, replacing
            ' the MenuRights created on the previous line.
            MenuRights = MenuRights.GetMenuRightByMenuIndex(MenuIndex, pmRightsBitString)
            Me.MenuRights = MenuRights

          End If

        End Sub


        ''' <summary>
        ''' Returns all Menu items from the System Table including submenus if any
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function GetAll(pmRightBitString As String) As List(Of SystemMenu)
          Dim xmlType As XmlType = Resources.XmlType.SystemTable
          Dim ResultList As New List(Of SystemMenu)
          Dim xMenuItems As IEnumerable(Of XElement)

          xMenuItems = Resources.ResourceManager.GetXMLRecords(xmlType)
          For Each item In xMenuItems
            ' The Index attribute text is implicitly converted to the Integer constructor
            ' parameter, so "12" becomes 12.
            Dim NewItem As New SystemMenu(item.Attribute("Index").Value, pmRightBitString)
            ResultList.Add(NewItem)
          Next
          Return ResultList
        End Function

        Public Shared Function GetBayanMenus(pmRightBitString As String) As List(Of SystemMenu)
          Dim xmlType As XmlType = Resources.XmlType.SystemTable
          Dim ResultList As New List(Of SystemMenu)
          Dim xMenuItems As IEnumerable(Of XElement)

          xMenuItems = Resources.ResourceManager.GetXMLRecords(xmlType)
          For Each item In xMenuItems
            Dim NewItem As New SystemMenu(item.Attribute("Index").Value, pmRightBitString)
            ResultList.Add(NewItem)
          Next
          ' Keeps entries whose ModuleName is not "Workflow". Because indexes 0 to 5 copy their
          ' Name into ModuleName, such an entry named "Workflow" is also excluded.
          ' GetWorkflowMenus below keeps exactly the complement.
          Return ResultList.Where(Function(x) x.ModuleName <> "Workflow").ToList
        End Function

        Public Shared Function GetWorkflowMenus(pmRightBitString As String) As List(Of SystemMenu)
          Dim xmlType As XmlType = Resources.XmlType.SystemTable
          Dim ResultList As New List(Of SystemMenu)
          Dim xMenuItems As IEnumerable(Of XElement)

          xMenuItems = Resources.ResourceManager.GetXMLRecords(xmlType)
          For Each item In xMenuItems
            Dim NewItem As New SystemMenu(item.Attribute("Index").Value, pmRightBitString)
            ResultList.Add(NewItem)
          Next
          Return ResultList.Where(Function(x) x.ModuleName = "Workflow").ToList
        End Function

        Public Shared Function GetMenusByModuleName(pmModuleName As String, pmRightBitString As String) As List(Of SystemMenu)
          Dim xmlType As XmlType = Resources.XmlType.SystemTable
          Dim ResultList As New List(Of SystemMenu)
          Dim xMenuItems As IEnumerable(Of XElement)

          ' Ancestors lists the nearest parent first and the root last, so position Count - 2 is
          ' the element just below the root; for root > Sales > record it is Sales. Records placed
          ' directly under the root have one ancestor and are dropped.
          xMenuItems = Resources.ResourceManager.GetXMLRecords(xmlType).Where(Function(x) x.Ancestors.Count > 1 AndAlso x.Ancestors.ToList(x.Ancestors.Count - 2).Name.LocalName = pmModuleName)
          For Each item In xMenuItems
            Dim NewItem As New SystemMenu(item.Attribute("Index").Value, pmRightBitString)
            ResultList.Add(NewItem)
          Next
          Return ResultList
        End Function

        Private Function GetSubMenusItems(ByVal pmMenuIndex As Integer, pmRightBitString As String) As List(Of SystemMenu)
          Dim xmlType As XmlType = Resources.XmlType.SystemTable
          Dim xMenuItems As XElement
          ' Finds the first record whose Index equals this entry's MenuIndex; if none matches, or
          ' the record has no child elements, the result is an empty list.
          xMenuItems = ResourceManager.GetXMLRecords(xmlType).Where(Function(m) m.Attribute(m.Attributes.Where(Function(x) x.Name = "Index").FirstOrDefault.Name).Value = MenuIndex).FirstOrDefault
          Dim resultList As New List(Of SystemMenu)

          If xMenuItems IsNot Nothing AndAlso xMenuItems.HasElements Then
            Dim xSubMenuItems As IEnumerable(Of XElement)
            xSubMenuItems = xMenuItems.Elements

            For Each item In xSubMenuItems
              ' A child element with no Index attribute makes FirstOrDefault return Nothing, and
              ' reading its Name then throws.
              Dim Indexvalue As String = item.Attribute(item.Attributes.Where(Function(x) x.Name = "Index").FirstOrDefault.Name).Value
              Dim SysMenu As New SystemMenu(Indexvalue, pmRightBitString)
              resultList.Add(SysMenu)
            Next
          End If

          Return resultList

        End Function

      End Class
    End Namespace
  End Namespace
End Namespace
