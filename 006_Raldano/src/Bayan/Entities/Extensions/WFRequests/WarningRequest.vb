' Carries a warning workflow request and turns it to and from XML. FillDetails reads a details
' document into the current instance, and GetXML writes the same fields back under the element
' named by RootElementName. Both build every element name with MainHelper.GetPropertyName on the
' matching property, so reading and writing use the same tags. The date travels as an OLE
' Automation number, and custom fields as category elements nested under one CustomFields element.
Imports System.Linq.Expressions
Imports System.Xml
Imports Raldano.Bayan.Resources
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.WFRequests
Public Class WarningRequest
    Inherits Request

    Public Property WarningDate As Date?

    Public Property Description As String
    Public Property WarningTypeCode As String
    Public Property WarningReasonCode As String

    Public Property EmployeeNumber As String

    ''' <summary>
    ''' Fills Me, not a new object; elements missing from the XML leave their properties as they
    ''' were, and malformed XML makes LoadXml throw.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)
        Dim LoRequest As New WarningRequest
        Dim LoXDoc As New XmlDocument
        LoXDoc.LoadXml(pmRequestDetails)

        Dim LoXCategory As XmlNode
        Dim LoXML As XmlNode

        With LoXDoc
            'Warning Type
            LoXML = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.WarningTypeCode)).Item(0)
            If LoXML IsNot Nothing Then Me.WarningTypeCode = LoXML.InnerText

            'Warning Reason
            LoXML = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.WarningReasonCode)).Item(0)
            If LoXML IsNot Nothing Then Me.WarningReasonCode = LoXML.InnerText

            'Warning Date
            LoXML = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, Date?)(Function(X) X.WarningDate)).Item(0)
            ' An empty date element keeps the old value; non-empty text must parse as a Double
            ' under the current culture, as CStr wrote it in GetXML.
            If Not (LoXML Is Nothing OrElse String.IsNullOrWhiteSpace(LoXML.InnerText)) Then Me.WarningDate = Date.FromOADate(CDbl(LoXML.InnerText))

            'Employee Number
            LoXML = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.EmployeeNumber)).Item(0)
            If LoXML IsNot Nothing Then Me.EmployeeNumber = LoXML.InnerText

            'Note in details
            LoXML = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.Description)).Item(0)
            If LoXML IsNot Nothing Then Me.Description = LoXML.InnerText


            'Custom Fields - Required
            LoXCategory = .GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, List(Of CustomField))(Function(X) X.CustomFields)).Item(0)
            If LoXCategory IsNot Nothing Then
                For Each LoCategoryNode As XmlNode In LoXCategory.ChildNodes 'CustomFieldCategory
                    For Each LoXMLField As XmlNode In LoCategoryNode.ChildNodes
                        ' Each child of the CustomFields element is a category and each grandchild
                        ' a field; a node lacking any attribute read here gets Nothing from the
                        ' lookup and throws on .Value. RequiredField must be text that converts to
                        ' Boolean, such as True.
                        Dim lcField As New CustomField(LoXMLField.Attributes("ID").Value, LoXMLField.Name, LoXMLField.Attributes("Text").Value, LoXMLField.InnerText, CType(LoXMLField.Attributes("RequiredField").Value, Boolean), LoCategoryNode.Attributes("Text").Value, CInt(LoCategoryNode.Attributes("ColCount").Value))
                        ' Fields are appended, not replaced, so filling the same instance twice
                        ' duplicates them.
                        Me.CustomFields.Add(lcField)
                    Next
                Next
            End If
        End With
    End Sub

    Public Overrides Function GetXML() As String
        Dim LoXmlDoc As New XmlDocument
        Dim LoReturn As String

        Dim LoRoot As XmlNode = LoXmlDoc.CreateNode(XmlNodeType.Element, RootElementName, "")
        Dim LoXml As XmlNode

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, Date?)(Function(X) X.WarningDate), "")
        If Me.WarningDate IsNot Nothing Then
            ' CStr formats by the current culture, so 2.5 may come out as 2,5; FillDetails reads
            ' it back with CDbl under the same rule.
            LoXml.InnerText = CStr(Me.WarningDate.Value.ToOADate)
        Else
            LoXml.InnerText = String.Empty
        End If
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.WarningReasonCode), "")
        LoXml.InnerText = Me.WarningReasonCode
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.WarningTypeCode), "")
        LoXml.InnerText = Me.WarningTypeCode
        LoRoot.AppendChild(LoXml)


        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.Description), "")
        LoXml.InnerText = Me.Description
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, String)(Function(X) X.EmployeeNumber), "")
        LoXml.InnerText = Me.EmployeeNumber
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of WarningRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
        LoXml.InnerText = ""
        LoRoot.AppendChild(LoXml)

        ' Fields are grouped on both CategoryName and CategoryColCount, so two fields in category
        ' A with col counts 2 and 3 give two separate A categories; groups keep the order in which
        ' each pair first appears.
        Dim LoGroupFields = From LoCustomField In Me.CustomFields Group By LoCustomField.CategoryName, LoCustomField.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount

        For Each X In LoGroupFields
            Dim LoXCategory As XmlNode = CreateCategory(LoXmlDoc, X.CategoryName, X.CategoryColCount)
            For Each CF In X.CustomFields
                Dim LoXField As XmlNode = CreateItem(LoXmlDoc, CF.ControlID, CF.ControlType, CF.FieldName, CF.FieldValue, CStr(CF.RequiredField))
                LoXCategory.AppendChild(LoXField)
            Next
            ' Categories are added to the CustomFields element after it was attached to the root;
            ' being the same node object, it still shows them in the output.
            LoXml.AppendChild(LoXCategory)
        Next

        LoXmlDoc.AppendChild(LoRoot)
        LoReturn = LoXmlDoc.InnerXml
        Return LoReturn
    End Function

    ''' <summary>
    ''' Fixed identifier for this request type, overriding the base Request member.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            Return 3
        End Get
    End Property

End Class
End Namespace
