' Carries the details of a termination request and converts them to and from an XML string. GetXML
' builds one root element, named by the base RootElementName, with one child element per property,
' each named by GetPropertyName from a lambda on that property. A CustomFields element follows, in
' which the inherited custom fields are grouped into category elements built by CreateCategory and
' CreateItem. FillDetails does the reverse: it parses the string, finds each element by tag name,
' sets the matching property, then rebuilds CustomField objects from the category and item
' elements. Dates travel as OLE Automation numbers and flags as their default string forms, so
' both directions must run under the same culture for values to round-trip.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Resources
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions.WFRequests

    ''' <summary>
    ''' Reports request kind 6; its state is the nullable dates, text codes and flags below plus the
    ''' inherited CustomFields list.
    ''' </summary>
    Public Class TerminationRequest
        Inherits Request


#Region "Properties"
        ''' <summary>
        ''' Nullable so that an empty element can mean no date: GetXML writes an empty element for
        ''' Nothing, and FillDetails turns empty text back into Nothing.
        ''' </summary>
        Public Property TerminationDate As Date?
        Public Property InformDate As Date?
        Public Property Description As String
        Public Property TerminationReasonCode As String
        Public Property EligableForrehiring As Boolean
        Public Property Voluntary As Boolean
        Public Property InternalRelocation As Boolean
        Public Property ExternalRelocation As Boolean

#End Region

#Region "Methods"
        ''' <summary>
        ''' Malformed text makes LoadXml throw before any property changes. Each lookup takes the
        ''' first element with that tag anywhere in the document, so the top-level elements, which
        ''' GetXML writes before the CustomFields container, win over same-named elements nested
        ''' inside it.
        ''' </summary>
        Public Overrides Sub FillDetails(pmRequestDetails As String)
            Dim xmlNode As Xml.XmlNode
            Dim xmlItem As Xml.XmlNode
            Dim customField As CustomField

            Dim detailXml As New Xml.XmlDocument
            detailXml.LoadXml(pmRequestDetails)
            ' Both date elements are read without a Nothing check, so the XML must contain
            ' TerminationDate and InformDate. Empty text gives Nothing; other text is converted to
            ' a Double and then through FromOADate.
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Date?)(Function(X) X.TerminationDate))(0)
            If xmlNode.InnerText <> String.Empty Then TerminationDate = Date.FromOADate(xmlNode.InnerText) Else TerminationDate = Nothing

            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Date?)(Function(X) X.InformDate))(0)
            If xmlNode.InnerText <> String.Empty Then InformDate = Date.FromOADate(xmlNode.InnerText) Else InformDate = Nothing
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, String)(Function(X) X.Description))(0)
            ' From here on each field is optional: a missing element leaves the property at its
            ' current value.
            If xmlNode IsNot Nothing Then Description = xmlNode.InnerText
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Boolean)(Function(X) X.EligableForrehiring))(0)
            ' The text converts by VB's string-to-Boolean rules, so the True and False that GetXML
            ' writes round-trip, while text that is neither a Boolean word nor a number throws.
            If xmlNode IsNot Nothing Then EligableForrehiring = xmlNode.InnerText
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Boolean)(Function(X) X.Voluntary))(0)
            If xmlNode IsNot Nothing Then Voluntary = xmlNode.InnerText
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Boolean)(Function(X) X.InternalRelocation))(0)
            If xmlNode IsNot Nothing Then InternalRelocation = xmlNode.InnerText
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, Boolean)(Function(X) X.ExternalRelocation))(0)
            If xmlNode IsNot Nothing Then ExternalRelocation = xmlNode.InnerText
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, String)(Function(X) X.TerminationReasonCode))(0)
            If xmlNode IsNot Nothing Then TerminationReasonCode = xmlNode.InnerText


            ' Each child of the CustomFields element is a category, and each of the category's
            ' children is one field. The category's Text and ColCount attributes and the item's
            ' ID, Text and RequiredField attributes must all be present, because reading .Value of
            ' a missing attribute fails.
            xmlNode = detailXml.GetElementsByTagName(GetPropertyName(Of TerminationRequest, List(Of CustomField))(Function(X) X.CustomFields))(0)

            If xmlNode IsNot Nothing Then
                For Each xmlCategory As Xml.XmlNode In xmlNode.ChildNodes
                    For Each xmlItem In xmlCategory.ChildNodes
                        customField = New CustomField(xmlItem.Attributes("ID").Value, xmlItem.Name, xmlItem.Attributes("Text").Value, xmlItem.InnerText, CBool(xmlItem.Attributes("RequiredField").Value), xmlCategory.Attributes("Text").Value, CInt(xmlCategory.Attributes("ColCount").Value))
                        ' Fields are appended to the inherited list without clearing it first, so
                        ' filling the same object twice gives every field twice.
                        Me.CustomFields.Add(customField)

                    Next
                Next
            End If
        End Sub
        ''' <summary>
        ''' Element order matters to FillDetails' first-match lookups: the scalar properties come
        ''' first and the CustomFields container last.
        ''' </summary>
        Public Overrides Function GetXML() As String
            Dim xmlDetailsDoc As New Xml.XmlDocument
            Dim xmlDetails As Xml.XmlNode
            Dim xmlDetailItem As Xml.XmlNode
            Dim xmlItem As Xml.XmlNode
            Dim xmlCategory As Xml.XmlNode

            Dim xmlStr As String

            xmlDetails = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, Request.RootElementName, "")
            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Date?)(Function(X As TerminationRequest) X.TerminationDate), "")
            ' A Nothing date becomes an empty element rather than being left out, because
            ' FillDetails reads both date elements unconditionally.
            If Me.TerminationDate Is Nothing Then xmlItem.InnerText = String.Empty Else xmlItem.InnerText = Me.TerminationDate.Value.ToOADate
            xmlDetails.AppendChild(xmlItem)

            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Date?)(Function(X As TerminationRequest) X.InformDate), "")
            If Me.InformDate Is Nothing Then xmlItem.InnerText = String.Empty Else xmlItem.InnerText = Me.InformDate.Value.ToOADate
            xmlDetails.AppendChild(xmlItem)


            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, String)(Function(X As TerminationRequest) X.Description), "")
            xmlItem.InnerText = Me.Description
            xmlDetails.AppendChild(xmlItem)

            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, String)(Function(X As TerminationRequest) X.TerminationReasonCode), "")
            xmlItem.InnerText = Me.TerminationReasonCode
            xmlDetails.AppendChild(xmlItem)

            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Boolean)(Function(X As TerminationRequest) X.Voluntary), "")
            ' Booleans are written in their string form, True or False, which FillDetails converts
            ' back.
            xmlItem.InnerText = Me.Voluntary
            xmlDetails.AppendChild(xmlItem)

            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Boolean)(Function(X As TerminationRequest) X.EligableForrehiring), "")
            xmlItem.InnerText = Me.EligableForrehiring
            xmlDetails.AppendChild(xmlItem)

            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Boolean)(Function(X As TerminationRequest) X.InternalRelocation), "")
            xmlItem.InnerText = Me.InternalRelocation
            xmlDetails.AppendChild(xmlItem)


            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, Boolean)(Function(X As TerminationRequest) X.ExternalRelocation), "")
            xmlItem.InnerText = Me.ExternalRelocation
            xmlDetails.AppendChild(xmlItem)


            ' This element is written even when CustomFields is empty, so FillDetails always finds
            ' the container and loops over no categories.
            xmlItem = xmlDetailsDoc.CreateNode(Xml.XmlNodeType.Element, GetPropertyName(Of TerminationRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
            xmlItem.InnerText = ""
            xmlDetails.AppendChild(xmlItem)

            ' Groups by the pair of category name and column count, in order of first appearance.
            ' For fields A1, B1, A2, where category A has ColCount 2 and B has 1, this gives
            ' category A holding A1 and A2, then B holding B1. Fields with the same category name
            ' but different counts go to separate category elements.
            Dim fieldGroup = From field In Me.CustomFields Group By field.CategoryName, field.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount

            For Each item In fieldGroup
                xmlCategory = CreateCategory(xmlDetailsDoc, item.CategoryName, item.CategoryColCount)
                For Each field In item.CustomFields
                    xmlDetailItem = CreateItem(xmlDetailsDoc, field.ControlID, field.ControlType, field.FieldName, field.FieldValue, field.RequiredField)
                    xmlCategory.AppendChild(xmlDetailItem)
                Next
                xmlItem.AppendChild(xmlCategory)
            Next
            ' The root is attached last, after all its children are built. InnerXml then returns
            ' the markup without an XML declaration.
            xmlDetailsDoc.AppendChild(xmlDetails)
            xmlStr = xmlDetailsDoc.InnerXml

            Return xmlStr
        End Function


#End Region
        ''' <summary>
        ''' A fixed value: every TerminationRequest reports 6, whatever its contents.
        ''' </summary>
        Public Overrides ReadOnly Property RequestTypeID As Integer
            Get
                Return 6
            End Get
        End Property

    End Class
End Namespace
