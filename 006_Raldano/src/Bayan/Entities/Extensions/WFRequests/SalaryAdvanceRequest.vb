' Turns a salary advance request into an XML string and back. GetXML writes one child element per
' property under the shared root element, plus the custom fields grouped by category, and
' FillDetails finds the same elements by name to restore the properties. Both methods build each
' element name from the same GetPropertyName lambda, so reader and writer stay matched as long as
' the lambdas do. Dates travel as OLE Automation numbers and amounts as text, both formatted and
' parsed with the current culture.
Imports System.Xml
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.WFRequests
Public Class SalaryAdvanceRequest
    Inherits Request

    ''' <summary>
    ''' Fixed type identifier; SalaryTransferRequest returns 10 and StatesChangeRequest returns 2.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            Return 9
        End Get
    End Property

    Public Overrides Sub FillDetails(pmRequestDetails As String)

        Dim doc As New XmlDocument()
        doc.LoadXml(pmRequestDetails)

        Dim node As XmlNode
        Dim cats As XmlNode
        Dim customfield As CustomField
        Dim fields As XmlNode

        ' GetElementsByTagName searches the whole document, and item 0 is the first match in
        ' document order, or Nothing when there is none.
        node = doc.GetElementsByTagName(Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Date?)(Function(X) X.AdvanceDate))(0)
        If node.InnerText <> "" Then
            ' The text is an OA date number: its whole part counts days and its fraction is the
            ' time of day, so a fraction of .5 gives noon.
            AdvanceDate = Date.FromOADate(CDbl(node.InnerText))
        Else
            AdvanceDate = Nothing
        End If

        node = doc.GetElementsByTagName(Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Decimal)(Function(X) X.AdvanceAmount))(0)
        If node IsNot Nothing Then
            ' The text is converted to Decimal implicitly, so it must parse in the current
            ' culture; an absent element keeps the current amount.
            AdvanceAmount = node.InnerText
        End If

        node = doc.GetElementsByTagName(Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, String)(Function(X) X.Description))(0)
        If node IsNot Nothing Then
            Description = node.InnerText
        End If

        node = doc.GetElementsByTagName(Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Decimal)(Function(X) X.CurrentSalary))(0)
        If node IsNot Nothing Then
            ' CDec parses with the current culture, the same culture GetXML used to format the
            ' salary.
            CurrentSalary = CDec(node.InnerText)
        End If

        ' The expected shape is category children with Text and ColCount attributes, each holding
        ' field elements with ID, Text and RequiredField attributes and the value as inner text. A
        ' missing attribute raises an exception. Fields are appended to CustomFields, which is not
        ' cleared first.
        node = doc.GetElementsByTagName(Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, List(Of CustomField))(Function(X) X.CustomFields))(0)
        If node IsNot Nothing Then
            For Each cats In node.ChildNodes
                For Each fields In cats.ChildNodes
                    customfield = New CustomField(fields.Attributes("ID").Value, fields.Name, fields.Attributes("Text").Value, fields.InnerText, CBool(fields.Attributes("RequiredField").Value), cats.Attributes("Text").Value, CInt(cats.Attributes("ColCount").Value))
                    CustomFields.Add(customfield)
                Next
            Next
        End If
    End Sub

    Public Overrides Function GetXML() As String
        Dim Document As New XmlDocument
        Dim items As String
        Dim ND, Root As XmlNode
        Root = Document.CreateNode(XmlNodeType.Element, RootElementName, "")
        ND = Document.CreateNode(XmlNodeType.Element, Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Date?)(Function(X) X.AdvanceDate), "")
        If AdvanceDate.HasValue Then
            ' ToOADate gives a Double, which is written as text; this is the inverse of the
            ' FromOADate read in FillDetails.
            ND.InnerText = AdvanceDate.Value.ToOADate
        Else
            ND.InnerText = ""
        End If
        Root.AppendChild(ND)
        ND = Document.CreateNode(XmlNodeType.Element, Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Decimal)(Function(X) X.AdvanceAmount), "")
        ND.InnerText = AdvanceAmount
        Root.AppendChild(ND)
        ND = Document.CreateNode(XmlNodeType.Element, Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, String)(Function(X) X.Description), "")
        ND.InnerText = Description
        Root.AppendChild(ND)
        ND = Document.CreateNode(XmlNodeType.Element, Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, Decimal)(Function(X) X.CurrentSalary), "")
        ND.InnerText = CurrentSalary
        Root.AppendChild(ND)
        ND = Document.CreateNode(XmlNodeType.Element, Raldano.Core.MainHelper.GetPropertyName(Of SalaryAdvanceRequest, List(Of CustomField))(Function(x) x.CustomFields), "")
        ND.InnerText = ""
        Root.AppendChild(ND)
        ' Fields that share both CategoryName and CategoryColCount form one category, in order of
        ' first appearance. For example, fields A and C in category X with 2 columns and field B
        ' in Y with 1 give X holding A then C, followed by Y holding B.
        Dim Properties = From d In CustomFields Group By d.CategoryName, d.CategoryColCount Into Group Select CategoryName = CategoryName, CustomFields = Group, CategoryColCount
        For Each Category In Properties
            Dim Cate As XmlNode = CreateCategory(Document, Category.CategoryName, Category.CategoryColCount)
            For Each item In Category.CustomFields
                Dim itm As XmlNode = CreateItem(Document, item.ControlID, item.ControlType, item.FieldName, item.FieldValue, item.RequiredField)
                Cate.AppendChild(itm)
            Next
            ND.AppendChild(Cate)
        Next
        ' The root is attached last. No declaration node was added, so InnerXml returns the markup
        ' without an XML declaration.
        Document.AppendChild(Root)
        items = Document.InnerXml
        Return items
    End Function
    Public Property AdvanceDate As Date?
    Public Property Description As String
    Public Property AdvanceAmount As Decimal
    Public Property CurrentSalary As Decimal
End Class
End Namespace
