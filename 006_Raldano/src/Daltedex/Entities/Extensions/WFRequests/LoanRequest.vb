' Represents a loan request and converts it to and from XML text. GetXML writes each loan property
' as an element under the root named by RootElementName, followed by a CustomFields element with
' category and item children. FillDetails reads those same tags back into the instance. Both
' directions name elements through identical GetPropertyName calls and use Visual Basic's implicit
' conversions for numbers and dates, so the text round-trips when it is written and read under the
' same culture.
Imports System.Xml
Imports Raldano.Daltedex.Public
Imports Raldano.Daltedex.Resources
Imports Raldano.Core
Imports Raldano.Daltedex.Entities.Extensions.WFRequests.BaseUtil

Namespace Daltedex.Entities.Extensions.WFRequests
''' <summary>
''' تعبر هذه الدالة عن طلب السلفة
''' </summary>
Public Class LoanRequest : Inherits Request

#Region "Attributes"

    Public Property InstallmentStartDate As Date?
    Public Property Description As String
    Public Property LoanTypeID As Integer
    Public Property LoanAmount As Decimal
    Public Property MonthlyPayment As Decimal

#End Region

    ''' <summary>
    ''' Parses XML shaped as GetXML writes it. Missing tags for type, description, amount or payment
    ''' leave those properties unchanged, because indexing an empty node list with (0) yields
    ''' Nothing.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)

        Dim lvXMLDoc As New XmlDocument
        Dim lvXMLNode As XmlNode
        Dim lvXMLSubNodeMain As XmlNode
        Dim lvXMLSubNode As XmlNode
        Dim lvCustomFieldObject As CustomField

        lvXMLDoc.LoadXml(pmRequestDetails)

        ' get installment start date
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, Date?)(Function(X) X.InstallmentStartDate))(0)
        ' The text is implicitly converted to Double and read as an OLE Automation date, where the
        ' whole part counts days and the fraction is the time of day (a value ending in .5 is
        ' noon). Empty text gives Nothing.
        If lvXMLNode.InnerText <> String.Empty Then InstallmentStartDate = Date.FromOADate(lvXMLNode.InnerText) Else InstallmentStartDate = Nothing

        ' get loan type
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, Integer)(Function(X) X.LoanTypeID))(0)
        ' The implicit string-to-Integer conversion parses under the current culture and throws
        ' InvalidCastException on non-numeric text; the amount and payment below follow the same
        ' rule for Decimal.
        If lvXMLNode IsNot Nothing Then LoanTypeID = lvXMLNode.InnerText

        ' get loan Description
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, String)(Function(X) X.Description))(0)
        If lvXMLNode IsNot Nothing Then Description = lvXMLNode.InnerText

        ' get loan amount
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, Decimal)(Function(X) X.LoanAmount))(0)
        If lvXMLNode IsNot Nothing Then LoanAmount = lvXMLNode.InnerText

        ' get Monthly Payment
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, Decimal)(Function(X) X.MonthlyPayment))(0)
        If lvXMLNode IsNot Nothing Then MonthlyPayment = lvXMLNode.InnerText

        ' get custom fields data
        lvXMLNode = lvXMLDoc.GetElementsByTagName(GetPropertyName(Of LoanRequest, List(Of CustomField))(Function(X) X.CustomFields))(0)
        ' Expected shape: CustomFields holds category elements with Text and ColCount attributes.
        ' Each category holds item elements, and an item's name, its ID, Text and RequiredField
        ' attributes, and its inner text build one CustomField.
        If lvXMLNode IsNot Nothing Then

            For Each lvXMLSubNodeMain In lvXMLNode.ChildNodes

                For Each lvXMLSubNode In lvXMLSubNodeMain.ChildNodes

                    ' Every attribute read here must exist, because a missing one makes
                    ' Attributes(...) return Nothing and .Value then throws.
                    lvCustomFieldObject = New CustomField(lvXMLSubNode.Attributes("ID").Value,
                                                                    lvXMLSubNode.Name,
                                                                    lvXMLSubNode.Attributes("Text").Value,
                                                                    lvXMLSubNode.InnerText,
                                                                    lvXMLSubNode.Attributes("RequiredField").Value,
                                                                    lvXMLSubNodeMain.Attributes("Text").Value,
                                                                    lvXMLSubNodeMain.Attributes("ColCount").Value)

                    ' Fields are appended without clearing the list, so running FillDetails twice
                    ' on one instance leaves duplicates.
                    CustomFields.Add(lvCustomFieldObject)

                Next

            Next

        End If

    End Sub

    ''' <summary>
    ''' Builds the request XML with the loan fields first and the grouped custom fields last, then
    ''' returns InnerXml, which has no XML declaration.
    ''' </summary>
    Public Overrides Function GetXML() As String

        Dim lvXMLDoc As New XmlDocument
        Dim lvXMLNode As XmlNode
        Dim lvXMLNodeMain As XmlNode = lvXMLDoc.CreateNode(XmlNodeType.Element, RootElementName, "")

        ' set installment start date
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, Date?)(Function(X) X.InstallmentStartDate), "")
        If InstallmentStartDate.HasValue Then
            ' ToOADate gives days as a Double, and assigning that Double to InnerText converts it
            ' to text under the current culture, the form FillDetails parses back.
            lvXMLNode.InnerText = InstallmentStartDate.Value.ToOADate
        Else
            ' Setting InnerText to Nothing leaves the element empty, which FillDetails maps back
            ' to Nothing.
            lvXMLNode.InnerText = Nothing
        End If
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' set loan type
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, Integer)(Function(X) X.LoanTypeID), "")
        lvXMLNode.InnerText = LoanTypeID
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' set loan Description 
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, String)(Function(X) X.Description), "")
        lvXMLNode.InnerText = Description
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' set loan amount
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, Decimal)(Function(X) X.LoanAmount), "")
        lvXMLNode.InnerText = LoanAmount
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' set Monthly Payment
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, Decimal)(Function(X) X.MonthlyPayment), "")
        lvXMLNode.InnerText = MonthlyPayment
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' set custom fields
        lvXMLNode = lvXMLDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of LoanRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
        lvXMLNode.InnerText = ""
        lvXMLNodeMain.AppendChild(lvXMLNode)

        ' Groups by the pair of CategoryName and CategoryColCount, keeping first-seen order.
        ' Fields in category X with ColCount 2, then Y with 1, then X with 2 give two category
        ' elements, with X holding the first and third fields.
        Dim lvCustomFields = From CP In CustomFields Group By CP.CategoryName, CP.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount

        For Each CustomFieldInstance In lvCustomFields

            Dim lvCatNode = CreateCategory(lvXMLDoc, CustomFieldInstance.CategoryName, CustomFieldInstance.CategoryColCount)

            For Each CustomFieldObject In CustomFieldInstance.CustomFields

                Dim lvCustomFieldNode = CreateItem(lvXMLDoc, CustomFieldObject.ControlID, CustomFieldObject.ControlType, CustomFieldObject.FieldName, CustomFieldObject.FieldValue, CustomFieldObject.RequiredField)
                lvCatNode.AppendChild(lvCustomFieldNode)

            Next

            lvXMLNode.AppendChild(lvCatNode)

        Next

        lvXMLDoc.AppendChild(lvXMLNodeMain)

        Dim lvResult = lvXMLDoc.InnerXml

        Return lvResult

    End Function

    ''' <summary>
    ''' Identifies this request type through the LoanRequest member of Constants.RequestTypesEnum.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            Return Constants.RequestTypesEnum.LoanRequest
        End Get
    End Property

End Class
End Namespace
