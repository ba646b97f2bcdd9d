' Represents a recognition request and converts it to and from XML text. GetXML writes the date,
' reason code, description and employee number as elements under the RootElementName root, then
' writes the custom fields grouped into categories. FillDetails searches the whole document for
' each of those tags and copies what it finds back into this instance.
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions.WFRequests
Public Class RecognitionRequest
    Inherits Raldano.Daltedex.Entities.Extensions.WFRequests.Request
    Public Property RecognitionDate As Date?
    Public Property Description As String
    Public Property RecognitionReasonCode As String
    Public Property EmployeeNumber As String

    ''' <summary>
    ''' Absent tags leave their properties unchanged, and the date is also left alone when its text
    ''' is blank.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)
        Dim Recognition As New RecognitionRequest

        Dim xDoc As New Xml.XmlDocument
        xDoc.LoadXml(pmRequestDetails)
        Dim Node As Xml.XmlNode
        Node = xDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.RecognitionReasonCode)).Item(0)
        If (Node IsNot Nothing) Then
            RecognitionReasonCode = Node.InnerText
        End If

        Node = xDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of RecognitionRequest, Date?)(Function(X) X.RecognitionDate)).Item(0)
        If (Node IsNot Nothing AndAlso String.IsNullOrWhiteSpace(Node.InnerText) = False) Then
            ' CDbl parses under the current culture, and FromOADate reads the result as days, so a
            ' value ending in .5 is noon of that day.
            RecognitionDate = Date.FromOADate(CDbl(Node.InnerText))
        End If

        Node = xDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.EmployeeNumber)).Item(0)
        If (Node IsNot Nothing) Then
            EmployeeNumber = Node.InnerText
        End If

        Node = xDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.Description)).Item(0)
        If (Node IsNot Nothing) Then
            Description = Node.InnerText
        End If

        Node = xDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of WarningRequest, List(Of CustomField))(Function(X) X.CustomFields)).Item(0)
        If (Node IsNot Nothing) Then

            Dim ColumnNode As Xml.XmlNode
            Dim RowNode As Xml.XmlNode
            Dim CustomField As CustomField
            ' Each child of the CustomFields element is a category with Text and ColCount
            ' attributes, and each of the category's children is an item whose name, inner text,
            ' and ID, Text and RequiredField attributes become one CustomField.
            For Each ColumnNode In Node.ChildNodes
                For Each RowNode In ColumnNode.ChildNodes
                    ' CBool accepts True, False or numeric text, and CInt accepts numeric text;
                    ' anything else, or a missing attribute, throws.
                    CustomField = New CustomField(RowNode.Attributes("ID").Value, RowNode.Name, RowNode.Attributes("Text").Value, RowNode.InnerText, CBool(RowNode.Attributes("RequiredField").Value), ColumnNode.Attributes("Text").Value, CInt(ColumnNode.Attributes("ColCount").Value))
                    ' Fields are appended without clearing the list, so a second FillDetails call
                    ' on the same instance adds them again.
                    CustomFields.Add(CustomField)
                Next
            Next
        End If
    End Sub

    Public Overrides Function GetXML() As String
        Dim doc As New Xml.XmlDocument
        Dim Root As Xml.XmlNode = doc.CreateNode(Xml.XmlNodeType.Element, Request.RootElementName, "")

        Dim Node As Xml.XmlNode
        Node = doc.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of RecognitionRequest, Date?)(Function(X) X.RecognitionDate), "")
        If (RecognitionDate.HasValue) Then
            ' Written as the OLE Automation number under the current culture, which CDbl in
            ' FillDetails reads back under the same rule.
            Node.InnerText = CStr(RecognitionDate.Value.ToOADate())
        Else
            ' An empty element marks no date, which FillDetails skips through its whitespace
            ' check.
            Node.InnerText = String.Empty
        End If
        Root.AppendChild(Node)

        Node = doc.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.RecognitionReasonCode), "")
        Node.InnerText = RecognitionReasonCode
        Root.AppendChild(Node)

        Node = doc.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.Description), "")
        Node.InnerText = Description
        Root.AppendChild(Node)

        Node = doc.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of RecognitionRequest, String)(Function(X) X.EmployeeNumber), "")
        Node.InnerText = EmployeeNumber
        Root.AppendChild(Node)

        Node = doc.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Of RecognitionRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
        Node.InnerText = ""
        Root.AppendChild(Node)

        ' Groups by the pair of CategoryName and CategoryColCount in first-seen order, so one name
        ' with two ColCount values yields two category elements.
        Dim Categories = From CustomField In Me.CustomFields
                         Group CustomField By CustomField.CategoryName, CustomField.CategoryColCount Into Group
                         Select CategoryName, CustomFields = Group, CategoryColCount


        For Each Category In Categories
            Dim CategoryNode = CreateCategory(doc, Category.CategoryName, Category.CategoryColCount)
            For Each CustomField In Category.CustomFields
                ' CStr turns RequiredField into text, a form CBool accepts when it is read back.
                Dim ItemNode = CreateItem(doc, CustomField.ControlID, CustomField.ControlType, CustomField.FieldName, CustomField.FieldValue, CStr(CustomField.RequiredField))
                CategoryNode.AppendChild(ItemNode)
            Next
            Node.AppendChild(CategoryNode)
        Next

        doc.AppendChild(Root)

        Dim XmlString As String = doc.InnerXml
        Return XmlString
    End Function

    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            ' A literal, unlike LoanRequest, which takes its id from Constants.RequestTypesEnum.
            Return 4
        End Get
    End Property
End Class
End Namespace
