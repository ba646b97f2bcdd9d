' Bayan copy of the Daltedex line's CustomeRequest (006 Daltedex/Entities/Extensions/WFRequests), which the
' Bayan reports (002) use; the Bayan line holds no copy of its own.
Imports System.Xml
Imports System.Linq.Expressions
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.WFRequests
''' <summary>
''' Request whose type ID is given to the constructor as a string, so one class can stand for
''' whatever type ID the caller passes. Its XML body holds only the custom fields, grouped by
''' category.
''' </summary>
Public Class CustomeRequest
    Inherits Request

    Private theRequestTypeID As String
    Public Sub New(ByVal requestTypeID As String)
        theRequestTypeID = requestTypeID
    End Sub

    ''' <summary>
    ''' Parses XML in the shape GetXML writes and appends one CustomField per field element.
    ''' CustomFields is not cleared first, so a second call adds the same fields again.
    ''' </summary>
    Public Overrides Sub FillDetails(ByVal pmRequestDetails As String)

        Dim theDoc As XmlDocument = New XmlDocument()
        theDoc.LoadXml(pmRequestDetails)

        ' Item(0) yields Nothing when the document has no such element, and then CustomFields is
        ' left unchanged.
        Dim theRootNode = theDoc.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As CustomeRequest) X.CustomFields)).Item(0)
        If Not theRootNode Is Nothing Then
            For Each theCategoryNode As XmlNode In theRootNode.ChildNodes
                For Each theField As XmlNode In theCategoryNode.ChildNodes
                    ' The element name becomes ControlType, and the enclosing Category node
                    ' supplies CategoryName and ColCount. A missing ID, Text or RequiredField
                    ' attribute fails on .Value, and RequiredField must parse with CBool, as the
                    ' "True" and "False" that GetXML writes do.
                    Dim theControl = New CustomField(theField.Attributes("ID").Value,
                                                     theField.Name,
                                                     theField.Attributes("Text").Value,
                                                     theField.InnerText,
                                                     CBool(theField.Attributes("RequiredField").Value),
                                                     theCategoryNode.Attributes("Text").Value, CInt(theCategoryNode.Attributes("ColCount").Value))
                    CustomFields.Add(theControl)
                Next
            Next
        End If
    End Sub

    Public Overrides Function GetXML() As String
        Dim theDoc As XmlDocument = New XmlDocument()

        Dim theRoot As XmlNode = theDoc.CreateNode(XmlNodeType.Element, RootElementName, "")
        Dim theCustomfieldsNode As XmlNode = theDoc.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(x As WarningRequest) x.CustomFields), "")
        theCustomfieldsNode.InnerText = ""

        theRoot.AppendChild(theCustomfieldsNode)

        ' Groups fields by name and column count in order of first appearance. For example, fields
        ' A(X,2), B(Y,1) and C(X,2) give Category X holding A then C, followed by Y holding B, so
        ' reading the XML back yields A, C, B.
        Dim theList = From theField In CustomFields Group theField By theField.CategoryName,
                                theField.CategoryColCount Into Group _
                                Select CategoryName, CustomFields = Group, CategoryColCount
        For Each theCategory In theList
            Dim theCategoryNode = CreateCategory(theDoc, theCategory.CategoryName, theCategory.CategoryColCount)
            For Each theField In theCategory.CustomFields
                Dim theNode As XmlNode = CreateItem(theDoc, theField.ControlID, theField.ControlType, theField.FieldName, theField.FieldValue, CStr(theField.RequiredField))
                theCategoryNode.AppendChild(theNode)
            Next
            theCustomfieldsNode.AppendChild(theCategoryNode)
        Next

        theDoc.AppendChild(theRoot)

        Dim theHTML As String = theDoc.InnerXml
        Return theHTML
    End Function

    ''' <summary>
    ''' Returns Integer value for  theRequestTypeID 
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Integer
        Get
            ' CInt throws InvalidCastException if the constructor was given a non-numeric string.
            Return CInt(theRequestTypeID)
        End Get
    End Property


End Class
End Namespace
