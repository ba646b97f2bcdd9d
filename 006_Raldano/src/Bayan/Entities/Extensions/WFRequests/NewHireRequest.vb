' Serializes a new-hire workflow request to XML and restores it from XML. GetXML writes a
' Description element and a custom-fields element under a root named RootElementName, grouping
' custom fields into category elements built by CreateCategory and CreateItem. FillDetails reads
' the same element names back and rebuilds Description and CustomFields. Element names come from
' MainHelper.GetPropertyName calls, so both methods must use identical lookups for the XML to
' round-trip.
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Core
Imports System.Xml
Namespace Bayan.Entities.Extensions.WFRequests

    Public Class NewHireRequest
        Inherits Request

        Public Property Description As String

        Public Overrides Sub FillDetails(ByVal pmRequestDetails As String)
            Dim lapXDomD As New Xml.XmlDocument
            ' Clearing the resolver keeps LoadXml from fetching external DTDs or entities
            ' referenced by the input.
            lapXDomD.XmlResolver = Nothing
            lapXDomD.LoadXml(pmRequestDetails)
            Dim lapNode As XmlNode
            Dim lCustomField As CustomField

            ' GetElementsByTagName searches the whole document, and Item(0) gives Nothing when no
            ' element matches. So a missing element leaves Description unchanged.
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TerminationRequest, String)(Function(X) X.Description)).Item(0)
            If Not lapNode Is Nothing Then
                Me.Description = lapNode.InnerText
            End If

            'Fill Custom Fields
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TerminationRequest, List(Of CustomField))(Function(X) X.CustomFields)).Item(0)
            If Not lapNode Is Nothing Then
                ' Each child is treated as a category and each grandchild as a field. A node
                ' lacking any of the read attributes makes Attributes(...) return Nothing, and
                ' reading .Value then throws.
                For Each CategoryReqdElement As Xml.XmlNode In lapNode.ChildNodes
                    For Each Item As Xml.XmlNode In CategoryReqdElement.ChildNodes
                        lCustomField = New CustomField(Item.Attributes("ID").Value, Item.Name, Item.Attributes("Text").Value, Item.InnerText, Item.Attributes("RequiredField").Value, CategoryReqdElement.Attributes("Text").Value, CategoryReqdElement.Attributes("ColCount").Value)
                        ' Appends to the existing list, so filling an instance that already has
                        ' custom fields adds to them.
                        Me.CustomFields.Add(lCustomField)
                    Next
                Next

            End If
        End Sub

        Public Overrides Function GetXML() As String
            Dim lapXDomD As New Xml.XmlDocument

            'Create Parent node
            Dim lapParentNode, lapItemNode As Xml.XmlNode
            Dim lapRootNode As Xml.XmlNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, RootElementName, "")
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TerminationRequest, String)(Function(X) X.Description), "")
            lapParentNode.InnerText = Me.Description
            lapRootNode.AppendChild(lapParentNode)

            'Fill Custom Fields
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TerminationRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
            lapParentNode.InnerText = ""
            lapRootNode.AppendChild(lapParentNode)

            ' Groups keep first-appearance order. Fields with the same CategoryName but a
            ' different CategoryColCount land in separate category elements.
            For Each item In From k In Me.CustomFields Group k By k.CategoryName, k.CategoryColCount Into Group Select New With {Key .CategoryName = CategoryName, .CustomFields = Group, .CategoryColCount = CategoryColCount}
                Dim CategoryReqdElement As Xml.XmlNode = Me.CreateCategory(lapXDomD, item.CategoryName, item.CategoryColCount)
                For Each InnerItem In item.CustomFields
                    lapItemNode = Me.CreateItem(lapXDomD, InnerItem.ControlID, InnerItem.ControlType, InnerItem.FieldName, InnerItem.FieldValue, InnerItem.RequiredField)
                    CategoryReqdElement.AppendChild(lapItemNode)
                Next
                lapParentNode.AppendChild(CategoryReqdElement)
            Next
            ' The root is attached to the document only after all its children are built; no XML
            ' declaration is created, so the returned InnerXml starts at the root element.
            lapXDomD.AppendChild(lapRootNode)
            Return lapXDomD.InnerXml
        End Function

        Public Overrides ReadOnly Property RequestTypeID As Integer
            Get
                Return 14
            End Get
        End Property


    End Class
End Namespace
