' Converts an overtime request to and from the XML text kept as request details. GetXML writes the
' date, description, one record per employee and the custom fields grouped by category under
' RootElementName, and FillDetails reads the same layout back into the properties. Both methods
' get element names from the same MainHelper.GetPropertyName calls, so a renamed property changes
' the tag on both sides together. The date travels as an OLE Automation number, and an empty
' element stands for no date.
Imports system.XML
Imports Raldano.Core
Namespace Bayan.Entities.Extensions.WFRequests
  Public Class OverTimeRequest
    Inherits Request

    Public Property OverTimeDate As Date?

    Public Property Description As String

    Public Property Employees As New List(Of EmployeeDetails)

#Region "FillDetails"

    ''' <summary>
    ''' Fills this instance from XML in the layout GetXML produces. Employees and custom fields are
    ''' appended to what the lists already hold, so a second call on the same instance adds a second
    ''' copy of each entry.
    ''' </summary>
    Public Overrides Sub FillDetails(ByVal pmRequestDetails As String)
      Dim xmlRequest As New XmlDocument
      xmlRequest.LoadXml(pmRequestDetails)
      Dim xmlNode As XmlNode
      xmlNode = xmlRequest.GetElementsByTagName(MainHelper.GetPropertyName(Of OverTimeRequest, Date?)(Function(X) X.OverTimeDate))(0)
      ' An empty element means the date was unset when written, so it maps back to Nothing rather
      ' than being parsed.
      If xmlNode.InnerText <> String.Empty Then
        Me.OverTimeDate = Date.FromOADate(xmlNode.InnerText)
      Else
        Me.OverTimeDate = Nothing
      End If

      xmlNode = xmlRequest.GetElementsByTagName(MainHelper.GetPropertyName(Of OverTimeRequest, String)(Function(X) X.Description))(0)
      If xmlNode IsNot Nothing Then
        Me.Description = xmlNode.InnerText
      End If

      xmlNode = xmlRequest.GetElementsByTagName(MainHelper.GetPropertyName(Of OverTimeRequest, List(Of EmployeeDetails))(Function(X) X.Employees))(0)
      If xmlNode IsNot Nothing Then
        ' Every child of the Employees element becomes one EmployeeDetails whatever its tag name,
        ' so the SubRequestElementName wrapper is not checked on the way in.
        For Each xmlSubNode As XmlNode In xmlNode.ChildNodes
          Dim ED As New EmployeeDetails
          Dim xmlElement As XmlElement

          ' Each field is looked up by child element name, and a missing child leaves that field
          ' at its default instead of failing, so the order in which GetXML writes them does not
          ' matter.
          xmlElement = xmlSubNode(MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeNumber))
          If xmlElement IsNot Nothing Then
            ED.EmployeeNumber = xmlElement.InnerText
          End If

          xmlElement = xmlSubNode(MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeProperty))
          If xmlElement IsNot Nothing Then
            ED.EmployeeProperty = xmlElement.InnerText
          End If
          xmlElement = xmlSubNode(MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeCluster))
          If xmlElement IsNot Nothing Then
            ED.EmployeeCluster = xmlElement.InnerText
          End If

          xmlElement = xmlSubNode(MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeName))
          If xmlElement IsNot Nothing Then
            ED.EmployeeName = xmlElement.InnerText
          End If

          xmlElement = xmlSubNode(MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.OverTimeValue))
          If xmlElement IsNot Nothing Then
            ED.OverTimeValue = xmlElement.InnerText
          End If


          Me.Employees.Add(ED)
        Next
      End If

      xmlNode = xmlRequest.GetElementsByTagName(MainHelper.GetPropertyName(Of OverTimeRequest, List(Of CustomField))(Function(X) X.CustomFields))(0)
      If xmlNode IsNot Nothing Then
        ' The layout has two levels: category nodes carry Text and ColCount attributes, and each
        ' item inside carries ID, Text and RequiredField. The item's element name is passed to
        ' CustomField as well.
        For Each xmlCategory As XmlNode In xmlNode.ChildNodes
          For Each xmlElement As XmlNode In xmlCategory.ChildNodes
            Dim CF As New CustomField(xmlElement.Attributes("ID").Value, xmlElement.Name, xmlElement.Attributes("Text").Value, xmlElement.InnerText, xmlElement.Attributes("RequiredField").Value, xmlCategory.Attributes("Text").Value, xmlCategory.Attributes("ColCount").Value)
            Me.CustomFields.Add(CF)
          Next
        Next
      End If

    End Sub
#End Region


#Region "GetXML"
    ''' <summary>
    ''' Builds the document in memory, attaches the root last, and returns its markup. No XML
    ''' declaration is added.
    ''' </summary>
    Public Overrides Function GetXML() As String
      Dim xmlRequest As New XmlDocument
      Dim xmlResult As String
      Dim xmlNode As XmlNode
      Dim xmlParentNode As XmlNode

      xmlParentNode = xmlRequest.CreateNode(XmlNodeType.Element, RootElementName, "")
      xmlNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of OverTimeRequest, Date?)(Function(X) X.OverTimeDate), "")
      ' A null date is written as an empty element so FillDetails can tell it apart from a real
      ' value.
      If Me.OverTimeDate IsNot Nothing Then
        xmlNode.InnerText = Me.OverTimeDate.Value.ToOADate
      Else
        xmlNode.InnerText = String.Empty
      End If
      xmlParentNode.AppendChild(xmlNode)

      xmlNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of OverTimeRequest, String)(Function(X) X.Description), "")
      xmlNode.InnerText = Me.Description
      xmlParentNode.AppendChild(xmlNode)

      xmlNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of OverTimeRequest, List(Of EmployeeDetails))(Function(X) X.Employees), "")
      ' Setting empty text keeps the Employees element present even with zero employees.
      ' FillDetails then finds it and adds nothing.
      xmlNode.InnerText = ""
      xmlParentNode.AppendChild(xmlNode)
      For Each ED As EmployeeDetails In Me.Employees
        Dim xmlElement As XmlNode
        Dim xmlRecordNode As XmlNode
        xmlElement = xmlRequest.CreateNode(XmlNodeType.Element, SubRequestElementName, "")
        xmlNode.AppendChild(xmlElement)

        xmlRecordNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeName), "")
        xmlRecordNode.InnerText = ED.EmployeeName
        xmlElement.AppendChild(xmlRecordNode)

        xmlRecordNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeNumber), "")
        xmlRecordNode.InnerText = ED.EmployeeNumber
        xmlElement.AppendChild(xmlRecordNode)

        xmlRecordNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeProperty), "")
        xmlRecordNode.InnerText = ED.EmployeeProperty
        xmlElement.AppendChild(xmlRecordNode)

        xmlRecordNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.EmployeeCluster), "")
        xmlRecordNode.InnerText = ED.EmployeeCluster
        xmlElement.AppendChild(xmlRecordNode)

        xmlRecordNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of EmployeeDetails, String)(Function(X) X.OverTimeValue), "")
        xmlRecordNode.InnerText = ED.OverTimeValue
        xmlElement.AppendChild(xmlRecordNode)

      Next

#Region "Custom Fields Code"
      xmlNode = xmlRequest.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of OverTimeRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
      xmlNode.InnerText = ""
      xmlParentNode.AppendChild(xmlNode)

      ' Fields are grouped on both category name and column count. Two fields named "A" with
      ' column counts 2 and 3 therefore produce two separate category nodes, and FillDetails reads
      ' each back with its own count.
      Dim Groups = From C In Me.CustomFields
                   Group By C.CategoryName, C.CategoryColCount
                   Into Group Select CategoryName, CustomFields = Group, CategoryColCount
      For Each grp In Groups
        Dim categoryNode As XmlNode
        categoryNode = CreateCategory(xmlRequest, grp.CategoryName, grp.CategoryColCount)

        For Each CF In grp.CustomFields
          Dim ItemNode As XmlNode
          ' Item nodes go under their category node before the category is attached to the
          ' CustomFields element.
          ItemNode = CreateItem(xmlRequest, CF.ControlID, CF.ControlType, CF.FieldName, CF.FieldValue, CF.RequiredField)
          categoryNode.AppendChild(ItemNode)
        Next
        xmlNode.AppendChild(categoryNode)

      Next
#End Region

      xmlRequest.AppendChild(xmlParentNode)
      xmlResult = xmlRequest.InnerXml
      Return xmlResult
    End Function
#End Region

#Region "RequestType"
    Public Overrides ReadOnly Property RequestTypeID As Integer
      Get
        ' This value identifies the overtime type among Request subclasses, converted from the
        ' enum member to Integer.
        Return Constants.RequestTypesEnum.OverTimeRequest
      End Get
    End Property

#End Region


  End Class
End Namespace
