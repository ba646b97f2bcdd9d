' Converts a salary transfer request to and from an XML string. FillDetails parses the text into
' Description, a list of SubSalaryTransferRequest lines and the inherited CustomFields. GetXML
' builds a document from those same members, under the inherited RootElementName and
' SubRequestElementName and through the inherited CreateCategory and CreateItem helpers. Element
' names come from Core.MainHelper.GetPropertyName over property lambdas when reading, and from
' NameOf when writing, so the two must yield the same strings for data to survive a round trip.
Imports System.Xml
Imports Raldano.Daltedex.Resources
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions.WFRequests
''' <summary>
''' Request subclass whose detail data is a free-text description plus any number of transfer lines;
''' its RequestTypeID is a constant.
''' </summary>
Public Class SalaryTransferRequest
    Inherits Request

    Public Property Description As String
    ''' <summary>
    ''' Starts as an empty list, so FillDetails can append to it and GetXML can enumerate it without
    ''' a null check.
    ''' </summary>
    Public Property SalaryTransferDetails As New List(Of SubSalaryTransferRequest)

    ''' <summary>
    ''' Malformed XML makes LoadXml throw before any property is set. Each section is looked up on
    ''' its own, so a missing Description, detail list or custom field block leaves that part
    ''' untouched. Lines and custom fields are appended without clearing the lists first, so calling
    ''' this twice on one object duplicates them.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)
        Dim lmXML As New XmlDocument
        Dim lmXMLSignerNode As XmlNode
        Dim lmXMLItemNode As XmlNode
        Dim lmXMLSpecificPropertyNode As XmlElement
        Dim lmSalaryTransferDetailsItem As SubSalaryTransferRequest
        ' With no resolver, LoadXml does not fetch external DTDs or entities referenced by the
        ' input.
        lmXML.XmlResolver = Nothing
        lmXML.LoadXml(pmRequestDetails)
        ' GetElementsByTagName searches the whole document, so the first element with this name at
        ' any depth wins. Item(0) gives Nothing when there is no match, and the check below
        ' handles that case.
        lmXMLSignerNode = lmXML.GetElementsByTagName(Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.Description)).Item(0)
        If lmXMLSignerNode IsNot Nothing Then
            Description = lmXMLSignerNode.InnerText
        End If

        lmXMLSignerNode = lmXML.GetElementsByTagName(Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.SalaryTransferDetails)).Item(0)
        If lmXMLSignerNode IsNot Nothing Then
            ' Every child node becomes one line, whatever its name. Item(name) picks the first
            ' direct child element with that name, and a sub-element missing from a child leaves
            ' that property Nothing.
            For Each lmXMLItemNode In lmXMLSignerNode.ChildNodes
                lmSalaryTransferDetailsItem = New SubSalaryTransferRequest
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.Bank))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.Bank = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.BankBranch))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.BankBranch = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.Beneficiary))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.Beneficiary = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.AccountNumber))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.AccountNumber = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.IBAN))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.IBAN = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.SwiftCode))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.SwiftCode = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.TransferAmount))
                ' CDec parses with the current culture, as CStr in GetXML writes with it. For
                ' example, 1500.50 written and read under a culture using a period comes back as
                ' 1500.50, while text that is not a number throws InvalidCastException.
                If lmXMLSpecificPropertyNode IsNot Nothing AndAlso lmXMLSpecificPropertyNode.InnerText IsNot String.Empty Then
                    lmSalaryTransferDetailsItem.TransferAmount = CDec(lmXMLSpecificPropertyNode.InnerText)
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.State))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.State = lmXMLSpecificPropertyNode.InnerText
                End If
                ' Original Values
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalAccountNumber))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalAccountNumber = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalBank))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalBank = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalBankBranch))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalBankBranch = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalBeneficiary))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalBeneficiary = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalIBAN))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalIBAN = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalSwiftCode))
                If lmXMLSpecificPropertyNode IsNot Nothing Then
                    lmSalaryTransferDetailsItem.OriginalSwiftCode = lmXMLSpecificPropertyNode.InnerText
                End If
                lmXMLSpecificPropertyNode = lmXMLItemNode.Item(Core.MainHelper.GetPropertyName(Function(X As SubSalaryTransferRequest) X.OriginalTransferAmount))
                If lmXMLSpecificPropertyNode IsNot Nothing AndAlso lmXMLSpecificPropertyNode.InnerText IsNot String.Empty Then
                    lmSalaryTransferDetailsItem.OriginalTransferAmount = CDec(lmXMLSpecificPropertyNode.InnerText)
                End If
                Me.SalaryTransferDetails.Add(lmSalaryTransferDetailsItem)
            Next
        End If

        'Custom Fields
        Dim lmXMLCustomFieldNode, lmXMLChildNode As XmlNode
        Dim lmCustomField As CustomField

        ' Expects two levels. Each child of this element is a category carrying Text and ColCount
        ' attributes, and each of that category's children is a field carrying ID, Text and
        ' RequiredField attributes.
        lmXMLCustomFieldNode = lmXML.GetElementsByTagName(Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.CustomFields)).Item(0)

        If lmXMLCustomFieldNode IsNot Nothing Then

            For Each lmXMLCustomCatFieldNode As XmlNode In lmXMLCustomFieldNode.ChildNodes
                For Each lmXMLChildNode In lmXMLCustomCatFieldNode.ChildNodes
                    ' A missing attribute makes Attributes(...) return Nothing, and .Value then
                    ' throws, so every attribute read here must be present. RequiredField goes
                    ' through CBool and ColCount through CInt. The field's element name and inner
                    ' text are passed as they stand, and each field copies its category's text and
                    ' column count, which GetXML later groups by.
                    lmCustomField = New CustomField(lmXMLChildNode.Attributes("ID").Value,
                                                       lmXMLChildNode.Name,
                                                       lmXMLChildNode.Attributes("Text").Value,
                                                       lmXMLChildNode.InnerText,
                                                       CBool(lmXMLChildNode.Attributes("RequiredField").Value),
                                                        lmXMLCustomCatFieldNode.Attributes("Text").Value, CInt(lmXMLCustomCatFieldNode.Attributes("ColCount").Value))
                    CustomFields.Add(lmCustomField)
                Next
            Next
        End If
    End Sub


    ''' <summary>
    ''' Writes the elements that FillDetails reads: Description, one SubRequest element per transfer
    ''' line holding its fields, and the custom fields grouped by category.
    ''' </summary>
    Public Overrides Function GetXML() As String
        Dim LoXmlDoc As New XmlDocument
        ' No XML declaration is added, so the returned InnerXml begins with this root element.
        Dim LoRoot As XmlNode = LoXmlDoc.CreateNode(XmlNodeType.Element, RootElementName, "")
        Dim LoXml As XmlNode

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.Description), "")
        LoXml.InnerText = Me.Description
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.SalaryTransferDetails), "")
        ' Every line is written with all fifteen fields in this fixed order, even when values are
        ' Nothing. FillDetails looks fields up by name, so the order does not matter when reading
        ' back.
        For Each Line In Me.SalaryTransferDetails
            ' All line elements share SubRequestElementName, while FillDetails accepts a child of
            ' any name.
            Dim LoLine As XmlNode = LoXmlDoc.CreateNode(XmlNodeType.Element, SubRequestElementName, "")
            For Each Field In {New KeyValuePair(Of String, Object)(NameOf(Line.Bank), Line.Bank),
                               New KeyValuePair(Of String, Object)(NameOf(Line.BankBranch), Line.BankBranch),
                               New KeyValuePair(Of String, Object)(NameOf(Line.Beneficiary), Line.Beneficiary),
                               New KeyValuePair(Of String, Object)(NameOf(Line.AccountNumber), Line.AccountNumber),
                               New KeyValuePair(Of String, Object)(NameOf(Line.IBAN), Line.IBAN),
                               New KeyValuePair(Of String, Object)(NameOf(Line.SwiftCode), Line.SwiftCode),
                               New KeyValuePair(Of String, Object)(NameOf(Line.TransferAmount), Line.TransferAmount),
                               New KeyValuePair(Of String, Object)(NameOf(Line.State), Line.State),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalAccountNumber), Line.OriginalAccountNumber),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalBank), Line.OriginalBank),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalBankBranch), Line.OriginalBankBranch),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalBeneficiary), Line.OriginalBeneficiary),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalIBAN), Line.OriginalIBAN),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalSwiftCode), Line.OriginalSwiftCode),
                               New KeyValuePair(Of String, Object)(NameOf(Line.OriginalTransferAmount), Line.OriginalTransferAmount)}
                Dim LoField As XmlNode = LoXmlDoc.CreateNode(XmlNodeType.Element, Field.Key, "")
                ' A missing amount is written as an empty element, which FillDetails reads back as Nothing.
                LoField.InnerText = If(Field.Value Is Nothing, String.Empty, CStr(Field.Value))
                LoLine.AppendChild(LoField)
            Next
            LoXml.AppendChild(LoLine)
        Next
        LoRoot.AppendChild(LoXml)

        LoXml = LoXmlDoc.CreateNode(XmlNodeType.Element, Core.MainHelper.GetPropertyName(Function(X As SalaryTransferRequest) X.CustomFields), "")
        ' Fields sharing both category name and column count form one category element. Groups
        ' follow the order in which each key first appears and keep their members' order. For
        ' example, fields A(X,2), B(Y,1), C(X,2) are written as X[A,C] then Y[B], so reading back
        ' yields A, C, B. The same name with a different column count gives two separate category
        ' elements.
        Dim LoGroupFields = From LoCustomField In Me.CustomFields Group By LoCustomField.CategoryName, LoCustomField.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount
        For Each X In LoGroupFields
            Dim LoXCategory As XmlNode = CreateCategory(LoXmlDoc, X.CategoryName, X.CategoryColCount)
            For Each CF In X.CustomFields
                ' CStr on a Boolean writes True or False, which is the text CBool in FillDetails
                ' accepts.
                LoXCategory.AppendChild(CreateItem(LoXmlDoc, CF.ControlID, CF.ControlType, CF.FieldName, CF.FieldValue, CStr(CF.RequiredField)))
            Next
            LoXml.AppendChild(LoXCategory)
        Next
        LoRoot.AppendChild(LoXml)

        LoXmlDoc.AppendChild(LoRoot)
        Return LoXmlDoc.InnerXml
    End Function

    ''' <summary>
    ''' The same value for every instance, whatever the request contains.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            Return 10
        End Get
    End Property


End Class
End Namespace
