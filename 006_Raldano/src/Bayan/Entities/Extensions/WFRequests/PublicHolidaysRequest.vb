' Workflow request of type 8 carrying an optional date range, a description, a list of employees
' and the shared custom fields, and turning them to and from XML. GetXML builds a WFRequest root
' with one element per property, a SubRequest per employee and one Category node per custom field
' group. FillDetails reads the same element names back and appends to Employees and CustomFields
' without clearing them. Dates travel as OLE Automation numbers, and an empty element stands for a
' date with no value.
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Entities.Extensions.WFRequests
	Public Class PublicHolidaysRequest
		Inherits Request

		Public Property DateFrom As Date?
		Public Property DateTo As Date?
		Public Property Description As String

		Public Property Employees As List(Of EmployeeSubDetails) = New List(Of EmployeeSubDetails)

		Public Overrides ReadOnly Property RequestTypeID As Integer
			Get
				' Fixed ID: GetRequestPath("8") maps this type to PublicHolidayWorkRequest.aspx,
				' and GetRequestSummaryPath("8") maps it to the matching summary page.
				Return 8
			End Get
		End Property

		Public Overrides Function GetXML() As String
			Dim dom As New Xml.XmlDocument
			Dim returned As String
			Dim itemroot, item, subitem As Xml.XmlNode

			itemroot = dom.CreateNode(Xml.XmlNodeType.Element, Request.RootElementName, "")

			item = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.DateFrom), "")
			' ToOADate gives a day count with the time of day as a fraction, so a date at midnight
			' is written as a whole number and noon adds .5. A missing value is written as an
			' empty element, which FillDetails reads back as Nothing.
			If DateFrom.HasValue = True Then
				item.InnerText = DateFrom.Value.ToOADate
			Else
				item.InnerText = String.Empty
			End If
			itemroot.AppendChild(item)

			item = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.DateTo), "")
			If DateTo.HasValue = True Then
				item.InnerText = DateTo.Value.ToOADate
			Else
				item.InnerText = String.Empty
			End If
			itemroot.AppendChild(item)

			item = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.Description), "")
			item.InnerText = Description
			itemroot.AppendChild(item)

			' The Employees element is written even when the list is empty, in which case
			' FillDetails finds it and adds no one.
			item = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.Employees), "")
			item.InnerText = ""
			itemroot.AppendChild(item)
			For Each person In Employees
				' Each employee gets one SubRequest wrapper with four named children. FillDetails
				' looks the children up by name and ignores the wrapper's name, so the order of
				' the children here does not matter.
				subitem = dom.CreateNode(Xml.XmlNodeType.Element, SubRequestElementName, "")
				item.AppendChild(subitem)
				Dim PersonSubItem As Xml.XmlNode
				PersonSubItem = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeName), "")
				PersonSubItem.InnerText = person.EmployeeName
				subitem.AppendChild(PersonSubItem)
				PersonSubItem = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeNumber), "")
				PersonSubItem.InnerText = person.EmployeeNumber
				subitem.AppendChild(PersonSubItem)
				PersonSubItem = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeProperty), "")
				PersonSubItem.InnerText = person.EmployeeProperty
				subitem.AppendChild(PersonSubItem)
				PersonSubItem = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeCluster), "")
				PersonSubItem.InnerText = person.EmployeeCluster
				subitem.AppendChild(PersonSubItem)
			Next

			item = dom.CreateNode(Xml.XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.CustomFields), "")

			item.InnerText = ""
			itemroot.AppendChild(item)
			' Category nodes follow the first appearance of each name and column count pair. For
			' example, fields in categories X, Y, X come out as X holding the first and third,
			' then Y holding the second.
			For Each custom In (From x In CustomFields Group By x.CategoryName, x.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount)
				Dim catRoot As Xml.XmlNode = CreateCategory(dom, custom.CategoryName, custom.CategoryColCount)
				For Each CustIndex In custom.CustomFields
					' RequiredField is a Boolean passed to a String parameter, so it is written as
					' "True" or "False", which CType(..., Boolean) in FillDetails reads back.
					Dim CustItem As Xml.XmlNode = CreateItem(dom, CustIndex.ControlID, CustIndex.ControlType, CustIndex.FieldName, CustIndex.FieldValue, CustIndex.RequiredField)
					catRoot.AppendChild(CustItem)
				Next
				item.AppendChild(catRoot)
			Next

			dom.AppendChild(itemroot)

			returned = dom.InnerXml
			Return returned
		End Function

		''' <summary>
		''' The DateFrom and DateTo elements must be present, because their lookups are used without
		''' a Nothing check. Description, Employees and CustomFields are skipped when absent.
		''' </summary>
		Public Overrides Sub FillDetails(pmRequestDetails As String)
			Dim dom As New Xml.XmlDocument, mainNode, detailsNode, mainItem As Xml.XmlNode
			Dim newPersonForce As EmployeeSubDetails


			dom.LoadXml(pmRequestDetails)

			' GetElementsByTagName searches the whole document, so the root's name is not checked
			' and the first match anywhere wins.
			mainNode = dom.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.DateFrom))(0)
			If mainNode.InnerText <> String.Empty Then
				DateFrom = Date.FromOADate(mainNode.InnerText)
			Else
				DateFrom = Nothing
			End If

			mainNode = dom.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.DateTo))(0)
			If mainNode.InnerText <> String.Empty Then
				DateTo = Date.FromOADate(mainNode.InnerText)
			Else
				DateTo = Nothing
			End If

			mainNode = dom.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.Description))(0)
			If mainNode Is Nothing = False Then
				Description = mainNode.InnerText
			End If

			mainNode = dom.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.Employees))(0)
			If mainNode Is Nothing = False Then
				' Each child of Employees becomes one EmployeeSubDetails whatever its own name.
				' Item(name) returns the first child element with that name or Nothing, so a
				' missing child leaves that property at its default.
				For Each detailsNode In mainNode.ChildNodes
					newPersonForce = New EmployeeSubDetails
					mainItem = detailsNode.Item(MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeNumber))
					If mainItem Is Nothing = False Then
						newPersonForce.EmployeeNumber = mainItem.InnerText
					End If
					mainItem = detailsNode.Item(MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeProperty))
					If mainItem Is Nothing = False Then
						newPersonForce.EmployeeProperty = mainItem.InnerText
					End If
					mainItem = detailsNode.Item(MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeCluster))
					If mainItem Is Nothing = False Then
						newPersonForce.EmployeeCluster = mainItem.InnerText
					End If
					mainItem = detailsNode.Item(MainHelper.GetPropertyName(Function(X As EmployeeSubDetails) X.EmployeeName))
					If mainItem Is Nothing = False Then
						newPersonForce.EmployeeName = mainItem.InnerText
					End If

					Employees.Add(newPersonForce)
				Next
			End If

			mainNode = dom.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As PublicHolidaysRequest) X.CustomFields))(0)
			If mainNode Is Nothing = False Then
				Dim NewField As CustomField
				For Each subItem As Xml.XmlNode In mainNode.ChildNodes
					For Each CustItem As Xml.XmlNode In subItem.ChildNodes
						' ControlType comes back from the element name, and the Category node's
						' Text and ColCount go into every field inside it. A missing attribute
						' fails on .Value.
						NewField = New CustomField(CustItem.Attributes("ID").Value, CustItem.Name, CustItem.Attributes("Text").Value, CustItem.InnerText, CType(CustItem.Attributes("RequiredField").Value, Boolean), subItem.Attributes("Text").Value, CType(subItem.Attributes("ColCount").Value, Integer))
						CustomFields.Add(NewField)
					Next
				Next
			End If
		End Sub

	End Class

End Namespace
