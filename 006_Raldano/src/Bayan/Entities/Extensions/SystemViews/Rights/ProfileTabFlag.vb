' Builds profile-tab rights flags from the Menus XML resource. For a flag index it reads the tab's
' module name, takes the module's display text from the Menu resources, and derives the tab's
' rights from a rights bit string through MenuRights. Both shared factories construct a flag for
' every Flag element in the Menus records. Only after that do they keep the entries whose
' inherited Category is ProfileTab, and one of them also filters by module name.
Imports System.Xml.Linq
Imports Raldano.Bayan.Resources
Namespace Bayan.Entities.Extensions.SystemViews.Rights

    Public Class ProfileTabFlag
        Inherits Flag

        Public Property ModuleName As String
        Public Property ModuleText As String
        Public Property RightsBitString As String
        Public Property TabRights As MenuRights

        Public Sub New()

        End Sub

        ''' <summary>
        ''' The base constructor receives pmFlagIndex first, so the inherited Index read further
        ''' down is available when the rights are derived.
        ''' </summary>
        Public Sub New(pmFlagIndex As Integer, pmRightsBitString As String)
            MyBase.New(pmFlagIndex)

            Dim menuXmlType As XmlType = XmlType.Menus
            Dim res As ResourceType = ResourceType.Menu
            Dim mnuRight As MenuRights
            ' Reads the TabModuleName attribute of the Menus record whose Index attribute matches
            ' pmFlagIndex, then converts the returned object with CStr.
            ModuleName = CStr(ResourceManager.GetXMLAttribute(menuXmlType, "TabModuleName", "Index", pmFlagIndex))
            ModuleText = ResourceManager.GetResourceValue(res, ModuleName)
            RightsBitString = pmRightsBitString

            mnuRight = New MenuRights
            mnuRight = MenuRights.GetMenuRightByMenuIndex(Me.Index, pmRightsBitString)
            Me.TabRights = mnuRight
        End Sub

        Public Shared Function GetProfileTabFlags(pmRightBitString As String) As List(Of ProfileTabFlag)
            Dim menuXmlType As XmlType = XmlType.Menus

            Dim result As List(Of ProfileTabFlag)
            result = New List(Of ProfileTabFlag)

            Dim Flags As IEnumerable(Of XElement)
            Flags = ResourceManager.GetXMLRecords(menuXmlType)

            ' Elements are matched by local name, so an XML namespace on a Flag element does not
            ' stop it from matching.
            Flags = Flags.Where(Function(f) f.Name.LocalName = "Flag")

            Dim flagObject As ProfileTabFlag
            For Each flagElement As XElement In Flags

                ' CInt on the Index attribute's value fails if the attribute is missing or not an
                ' integer, and that aborts the whole list.
                flagObject = New ProfileTabFlag(CInt(flagElement.Attribute("Index").Value), pmRightBitString)

                result.Add(flagObject)
            Next

            ' Filtering runs after construction, so Flag elements of other categories still pay
            ' for their resource lookups before they are discarded.
            Return result.Where(Function(x) x.Category = Constants.UserFlagCategoriesEnum.ProfileTab).ToList
        End Function

        Public Shared Function GetProfileTabFlagsByModuleName(pmModuleName As String, pmRightBitString As String) As List(Of ProfileTabFlag)
            Dim menuXmlType As XmlType = XmlType.Menus

            Dim result As List(Of ProfileTabFlag)
            result = New List(Of ProfileTabFlag)

            Dim Flags As IEnumerable(Of XElement)
            Flags = ResourceManager.GetXMLRecords(menuXmlType)

            Flags = Flags.Where(Function(f) f.Name.LocalName = "Flag")

            Dim flagObject As ProfileTabFlag
            For Each flagElement As XElement In Flags

                flagObject = New ProfileTabFlag(CInt(flagElement.Attribute("Index").Value), pmRightBitString)

                result.Add(flagObject)
            Next

            ' If no ProfileTab flag has the given module name, an empty list is returned rather
            ' than Nothing.
            Return result.Where(Function(x) x.ModuleName = pmModuleName _
                                            AndAlso x.Category = Constants.UserFlagCategoriesEnum.ProfileTab).ToList
        End Function
    End Class
End Namespace
