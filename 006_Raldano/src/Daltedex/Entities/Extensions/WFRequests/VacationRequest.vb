' Carries a vacation request and converts it to and from an XML string. The request holds overall
' dates and a day count, a salary-advance flag, ticket counts, class and sector, a list of dated
' sub-periods and the inherited custom fields. GetXML writes a root element with one child per
' scalar property, then a VacationDetails element holding one wrapper per SubVacationRequest, then
' a CustomFields element grouped into categories. FillDetails parses such a string, sets each
' scalar it finds, rebuilds the sub-periods and custom fields, and appends them to the existing
' lists. Dates travel as OLE Automation numbers and other values as their default string forms, so
' the writer and the reader must share a culture.
Imports System.Xml
Imports Raldano.Core
Namespace Daltedex.Entities.Extensions.WFRequests
''' <summary>
''' Reports request kind 1. VacationDetails starts as an empty list, so GetXML can loop over it
''' without a Nothing check.
''' </summary>
Public Class VacationRequest
    Inherits Request
    ''' <summary>
    ''' Not nullable, unlike the termination dates: GetXML always writes a number, and in
    ''' FillDetails a missing element leaves the value as it was.
    ''' </summary>
    Public Property VacationStartDate As Date
    Public Property VacationEndDate As Date
    Public Property VacationDays As Int32
    Public Property AdvanceSalary As Boolean
    Public Property Description As String
    ''' <summary>
    ''' Ticket counts are Decimal, written as text and converted back implicitly in FillDetails, so
    ''' non-numeric text throws there.
    ''' </summary>
    Public Property AdultTickets As Decimal
    Public Property ChildTickets As Decimal
    Public Property InfantTickets As Decimal
    Public Property TicketClass As String
    Public Property TicketSector As String
    Public Property VacationDetails As New List(Of SubVacationRequest)

    ''' <summary>
    ''' Element order matters. The top-level VacationDays is written before the VacationDetails
    ''' sub-periods, which contain elements of the same name, so FillDetails' first-match lookup by
    ''' tag finds the top-level one.
    ''' </summary>
    Public Overrides Function GetXML() As String
        Dim xdocument As New XmlDocument
        Dim emplParentNode As XmlNode
        Dim emplNode As XmlNode
        Dim subCancelNode As XmlNode
        Dim subRequestNode As XmlNode
        emplParentNode = xdocument.CreateNode(XmlNodeType.Element, RootElementName, "")
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Date)(Function(X) X.VacationStartDate), "")
        ' ToOADate gives a Double, which is stored through its culture-dependent string form.
        emplNode.InnerText = VacationStartDate.ToOADate()
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Date)(Function(X) X.VacationEndDate), "")
        emplNode.InnerText = VacationEndDate.ToOADate()
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Int32)(Function(X) X.VacationDays), "")
        emplNode.InnerText = VacationDays
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Boolean)(Function(X) X.AdvanceSalary), "")
        emplNode.InnerText = AdvanceSalary
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.Description), "")
        emplNode.InnerText = Description
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.AdultTickets), "")
        emplNode.InnerText = AdultTickets
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.ChildTickets), "")
        emplNode.InnerText = ChildTickets
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.InfantTickets), "")
        emplNode.InnerText = InfantTickets
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.TicketClass), "")
        emplNode.InnerText = TicketClass
        emplParentNode.AppendChild(emplNode)
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.TicketSector), "")
        emplNode.InnerText = TicketSector
        emplParentNode.AppendChild(emplNode)

        ' The container for the sub-periods. emplNode keeps pointing at it through the loop below,
        ' so each wrapper lands inside it.
        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, List(Of SubVacationRequest))(Function(X) X.VacationDetails), "")
        emplNode.InnerText = ""
        emplParentNode.AppendChild(emplNode)

        For Each subRequest As SubVacationRequest In Me.VacationDetails
            ' Each sub-period gets its own wrapper element, named by SubRequestElementName.
            ' FillDetails walks the wrappers whatever their name.
            subRequestNode = xdocument.CreateNode(XmlNodeType.Element, SubRequestElementName, "")
            emplNode.AppendChild(subRequestNode)
            subCancelNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of SubVacationRequest, Date)(Function(X) X.StartDate), "")
            subCancelNode.InnerText = subRequest.StartDate.ToOADate()
            subRequestNode.AppendChild(subCancelNode)
            subCancelNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of SubVacationRequest, Date)(Function(X) X.EndDate), "")
            subCancelNode.InnerText = subRequest.EndDate.ToOADate()
            subRequestNode.AppendChild(subCancelNode)
            subCancelNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of SubVacationRequest, Int32)(Function(X) X.VacationDays), "")
            subCancelNode.InnerText = subRequest.VacationDays
            subRequestNode.AppendChild(subCancelNode)
            subCancelNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of SubVacationRequest, String)(Function(X) X.VacationTypeCode), "")
            subCancelNode.InnerText = subRequest.VacationTypeCode
            subRequestNode.AppendChild(subCancelNode)
        Next
        'This is to add an empty node if the customFields is null or count = 0

        emplNode = xdocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Of VacationRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
        emplNode.InnerText = ""
        emplParentNode.AppendChild(emplNode)

        'As a first step , i will group the customFileds by their category and CategoryColCount
        Dim contractGroup = From contract In CustomFields _
                            Group contract By contract.CategoryName, contract.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount
        ' There is one category element for each distinct pair of category name and column count,
        ' in order of first appearance.
        For Each contract In contractGroup
            Dim subGroupNode As XmlNode = CreateCategory(xdocument, contract.CategoryName, contract.CategoryColCount)
            'And now Ill create the contract Items
            For Each cust In contract.CustomFields
                ' RequiredField is passed in its string form, True or False, which FillDetails
                ' reads back with CBool.
                Dim subGroup As XmlNode = CreateItem(xdocument, cust.ControlID, cust.ControlType, cust.FieldName, cust.FieldValue, CStr(cust.RequiredField))
                subGroupNode.AppendChild(subGroup)
            Next
            ' Each category is attached under the CustomFields container only after all its items
            ' have been added.
            emplNode.AppendChild(subGroupNode)
        Next

        ' The root is attached only after all its children exist. InnerXml then returns the markup
        ' without an XML declaration.
        xdocument.AppendChild(emplParentNode)
        Return xdocument.InnerXml
    End Function
    ''' <summary>
    ''' Missing elements are skipped and leave each property unchanged, but present elements with
    ''' text that cannot be converted throw. A malformed string makes LoadXml throw before anything
    ''' is set.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)
        'This function is mainly used to get the object from an XML saved in the DB or sent from the GS
        Dim pmXMLDoc As New XmlDocument
        ' With no resolver, LoadXml does not fetch external resources, such as DTDs, that the text
        ' refers to.
        pmXMLDoc.XmlResolver = Nothing
        pmXMLDoc.LoadXml(pmRequestDetails)
        Dim emplNode As XmlNode
        Dim subCancelNode As XmlNode
        Dim subDetailNode As XmlNode
        Dim contratSubNode As XmlNode
        Dim customSubNode As XmlNode
        Dim contratSubItem As XmlNode

        ' Item(0) is the first match in document order anywhere in the tree, which is why the
        ' writer's element order matters.
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Date)(Function(X) X.VacationStartDate)).Item(0)
        If Not (emplNode Is Nothing) Then VacationStartDate = Date.FromOADate(emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Date)(Function(X) X.VacationEndDate)).Item(0)
        If Not (emplNode Is Nothing) Then VacationEndDate = Date.FromOADate(emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Int32)(Function(X) X.VacationDays)).Item(0)
        ' The text converts implicitly to Int32, so a string that is not an integer throws.
        If Not (emplNode Is Nothing) Then VacationDays = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Boolean)(Function(X) X.AdvanceSalary)).Item(0)
        If Not (emplNode Is Nothing) Then AdvanceSalary = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.Description)).Item(0)
        If Not (emplNode Is Nothing) Then Description = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.AdultTickets)).Item(0)
        If Not (emplNode Is Nothing) Then AdultTickets = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.ChildTickets)).Item(0)
        If Not (emplNode Is Nothing) Then ChildTickets = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, Decimal)(Function(X) X.InfantTickets)).Item(0)
        If Not (emplNode Is Nothing) Then InfantTickets = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.TicketClass)).Item(0)
        If Not (emplNode Is Nothing) Then TicketClass = (emplNode.InnerText)
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, String)(Function(X) X.TicketSector)).Item(0)
        If Not (emplNode Is Nothing) Then TicketSector = (emplNode.InnerText)

        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, List(Of SubVacationRequest))(Function(X) X.VacationDetails)).Item(0)
        If Not (emplNode Is Nothing) Then
            Dim subRequest As SubVacationRequest
            ' Every child of VacationDetails is taken as a sub-period, whatever its name. Within
            ' it, the default indexer picks the first child element with each name and gives
            ' Nothing when none exists, so missing parts keep SubVacationRequest's default values.
            For Each subDetailNode In emplNode.ChildNodes
                subRequest = New SubVacationRequest
                subCancelNode = subDetailNode(MainHelper.GetPropertyName(Of SubVacationRequest, Date)(Function(X) X.StartDate))
                If Not (subCancelNode Is Nothing) Then subRequest.StartDate = Date.FromOADate(subCancelNode.InnerText)
                subCancelNode = subDetailNode(MainHelper.GetPropertyName(Of SubVacationRequest, Date)(Function(X) X.EndDate))
                If Not (subCancelNode Is Nothing) Then subRequest.EndDate = Date.FromOADate(subCancelNode.InnerText)
                subCancelNode = subDetailNode(MainHelper.GetPropertyName(Of SubVacationRequest, Int32)(Function(X) X.VacationDays))
                If Not (subCancelNode Is Nothing) Then subRequest.VacationDays = subCancelNode.InnerText
                subCancelNode = subDetailNode(MainHelper.GetPropertyName(Of SubVacationRequest, String)(Function(X) X.VacationTypeCode))
                If Not (subCancelNode Is Nothing) Then subRequest.VacationTypeCode = subCancelNode.InnerText
                ' Sub-periods are appended without clearing the list, so calling FillDetails twice
                ' on one object duplicates them.
                VacationDetails.Add(subRequest)
            Next
        End If
        'This part is to load the customFields
        emplNode = pmXMLDoc.GetElementsByTagName(MainHelper.GetPropertyName(Of VacationRequest, List(Of CustomField))(Function(X) X.CustomFields)).Item(0)
        ' The layout read here is the same as in TerminationRequest: categories carry Text and
        ' ColCount, and items carry ID, Text and RequiredField. A missing attribute makes .Value
        ' fail.
        If Not (emplNode Is Nothing) Then
            Dim customField As CustomField
            For Each subDetailNode In emplNode.ChildNodes
                customSubNode = subDetailNode
                For Each contratSubNode In customSubNode.ChildNodes
                    contratSubItem = contratSubNode
                    ' The item's element name is the second argument and its inner text the
                    ' fourth; the category's Text and ColCount come last.
                    customField = New CustomField(contratSubItem.Attributes("ID").Value, contratSubItem.Name, contratSubItem.Attributes("Text").Value, contratSubItem.InnerText, CBool(contratSubItem.Attributes("RequiredField").Value), customSubNode.Attributes("Text").Value, CInt(customSubNode.Attributes("ColCount").Value))
                    CustomFields.Add(customField)
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' A fixed value: every VacationRequest reports 1.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            Return 1
        End Get
    End Property
End Class
End Namespace
