' Carries a tickets workflow request and converts it to and from XML. GetXML emits one element per
' scalar property (description, three ticket counts, class and sector), plus a custom-fields
' element holding category elements, all under a root named RootElementName. FillDetails looks up
' each element by the same property-derived name and copies its text back. Custom fields travel as
' categories carrying Text and ColCount attributes, whose children carry ID, Text and
' RequiredField attributes.
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Core
Imports System.Xml
Namespace Bayan.Entities.Extensions.WFRequests

    Public Class TicketsRequest
        Inherits Request
        Public Property Description As String

        ''' <summary>
        ''' The counts are Decimal and are written as text; FillDetails converts that text back.
        ''' </summary>
        Public Property AdultTickets As Decimal

        Public Property ChildTickets As Decimal

        Public Property InfantTickets As Decimal

        Public Property TicketClass As String

        Public Property TicketSector As String

        Public Overrides Function GetXML() As String
            Dim lapXDomD As New Xml.XmlDocument

            'Create Parent node
            Dim lapParentNode, lapItemNode As Xml.XmlNode
            Dim lapRootNode As Xml.XmlNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, RootElementName, "")
            ' FillDetails looks up this element with the same GetPropertyName call, so the two
            ' calls must stay in step.
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.Description), "")
            lapParentNode.InnerText = Me.Description
            lapRootNode.AppendChild(lapParentNode)
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.AdultTickets), "")
            ' The Decimal is implicitly converted to a string, e.g. 2 is written as "2";
            ' fractional values follow the current culture's decimal separator.
            lapParentNode.InnerText = Me.AdultTickets
            lapRootNode.AppendChild(lapParentNode)
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.ChildTickets), "")
            lapParentNode.InnerText = Me.ChildTickets
            lapRootNode.AppendChild(lapParentNode)
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.InfantTickets), "")
            lapParentNode.InnerText = Me.InfantTickets
            lapRootNode.AppendChild(lapParentNode)
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.TicketClass), "")
            lapParentNode.InnerText = Me.TicketClass
            lapRootNode.AppendChild(lapParentNode)
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.TicketSector), "")
            lapParentNode.InnerText = Me.TicketSector
            lapRootNode.AppendChild(lapParentNode)

            'Fill Custom Fields
            lapParentNode = lapXDomD.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of TicketsRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
            lapParentNode.InnerText = ""
            lapRootNode.AppendChild(lapParentNode)

            ' Example: fields A and C in category X with ColCount 2 and B in Y with ColCount 1
            ' yield two category elements, X holding A then C and Y holding B. A field in X with
            ' ColCount 3 would open a third element.
            For Each item In From k In Me.CustomFields Group k By k.CategoryName, k.CategoryColCount Into Group Select New With {Key .CategoryName = CategoryName, .CustomFields = Group, .CategoryColCount = CategoryColCount}
                Dim CategoryReqdElement As Xml.XmlNode = Me.CreateCategory(lapXDomD, item.CategoryName, item.CategoryColCount)
                For Each InnerItem In item.CustomFields
                    lapItemNode = Me.CreateItem(lapXDomD, InnerItem.ControlID, InnerItem.ControlType, InnerItem.FieldName, InnerItem.FieldValue, InnerItem.RequiredField)
                    CategoryReqdElement.AppendChild(lapItemNode)
                Next
                lapParentNode.AppendChild(CategoryReqdElement)
            Next
            ' The root is attached last, after all children are built. No XML declaration is
            ' added, so InnerXml starts at the root element.
            lapXDomD.AppendChild(lapRootNode)
            Return lapXDomD.InnerXml
        End Function

        Public Overrides Sub FillDetails(ByVal pmRequestDetails As String)
            Dim lapXDomD As New Xml.XmlDocument
            ' Disabling the resolver keeps LoadXml from retrieving external DTDs or entities.
            lapXDomD.XmlResolver = Nothing
            lapXDomD.LoadXml(pmRequestDetails)
            Dim lapNode As XmlNode
            Dim lCustomField As CustomField

            ' Each lookup takes the first element of that name anywhere in the document. A missing
            ' element leaves the property at its current value.
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.Description)).Item(0)
            If Not lapNode Is Nothing Then
                Me.Description = lapNode.InnerText
            End If

            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.AdultTickets)).Item(0)
            If Not lapNode Is Nothing Then
                ' The text is implicitly converted to Decimal, so non-numeric text throws; a
                ' missing element is skipped by the check above.
                Me.AdultTickets = lapNode.InnerText
            End If
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.ChildTickets)).Item(0)
            If Not lapNode Is Nothing Then
                Me.ChildTickets = lapNode.InnerText
            End If
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, Decimal)(Function(X) X.InfantTickets)).Item(0)
            If Not lapNode Is Nothing Then
                Me.InfantTickets = lapNode.InnerText
            End If
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.TicketClass)).Item(0)
            If Not lapNode Is Nothing Then
                Me.TicketClass = lapNode.InnerText
            End If
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, String)(Function(X) X.TicketSector)).Item(0)
            If Not lapNode Is Nothing Then
                Me.TicketSector = lapNode.InnerText
            End If

            'Fill Custom Fields
            lapNode = lapXDomD.GetElementsByTagName(MainHelper.GetPropertyName(Of TicketsRequest, List(Of CustomField))(Function(X) X.CustomFields)).Item(0)
            If Not lapNode Is Nothing Then
                ' A category or field node lacking a read attribute yields Nothing from
                ' Attributes(...), and reading its Value throws.
                For Each CategoryReqdElement As Xml.XmlNode In lapNode.ChildNodes
                    For Each Item As Xml.XmlNode In CategoryReqdElement.ChildNodes
                        lCustomField = New CustomField(Item.Attributes("ID").Value, Item.Name, Item.Attributes("Text").Value, Item.InnerText, Item.Attributes("RequiredField").Value, CategoryReqdElement.Attributes("Text").Value, CategoryReqdElement.Attributes("ColCount").Value)
                        ' Fields are appended, not replaced, so calling FillDetails twice on one
                        ' instance duplicates them.
                        Me.CustomFields.Add(lCustomField)
                    Next
                Next

            End If
        End Sub

        ''' <summary>
        ''' A constant per class: every TicketsRequest reports 13, while NewHireRequest reports 14.
        ''' </summary>
        Public Overrides ReadOnly Property RequestTypeID As Integer
            Get
                Return 13
            End Get
        End Property


    End Class
End Namespace
