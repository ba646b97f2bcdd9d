' Holds the fields of a job requisition request and converts them to and from an XML string.
' GetXML writes one element per property under RootElementName, each named through
' MainHelper.GetPropertyName, and FillDetails finds the same names with GetElementsByTagName, so
' the two methods stay matched only while both use those names. Dates are stored as OLE Automation
' doubles, or as empty text when unset. Custom fields are written as category elements holding
' item elements, and are read back into the flat CustomFields list.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Resources
Imports System.Xml
Imports Raldano.Core

Namespace Daltedex.Entities.Extensions.WFRequests
    Public Class JobRequisitionRequest
        Inherits Request

#Region "New Fields"
        Public Property DateFrom As Date?
        Public Property DateTo As Date?
        Public Property Description As String
        Public Property EmployeeTypeCode As String
        Public Property OccupationCode As String
        Public Property UnitID As Integer
        Public Property EmployeeCount As Integer
        Public Property NumberofDays As Integer

#End Region

        ''' <summary>
        ''' Parses pmRequestDetails, which must be well-formed XML for LoadXml, and copies each
        ''' element found into the matching property, taking only the first element of each name.
        ''' </summary>
        Public Overrides Sub FillDetails(pmRequestDetails As String)
            Dim myDocument As New XmlDocument

            myDocument.LoadXml(pmRequestDetails)

            Dim tmpNode As XmlNode
            Dim tmpNode1 As XmlNode
            Dim currentCustomFields As CustomField
            Dim tmpChildNode As XmlNode

            ' DateFrom and DateTo are read without a Nothing check, unlike the later elements, so
            ' the input must contain both elements; empty text maps to Nothing, and a number such
            ' as 1.5 becomes a date one and a half days after the OLE Automation epoch, noon
            ' included.
            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.DateFrom)).Item(0)

            If Not tmpNode.InnerText = String.Empty Then
                Me.DateFrom = Date.FromOADate(CDbl(tmpNode.InnerText))
            Else
                Me.DateFrom = Nothing
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.DateTo)).Item(0)

            If Not tmpNode.InnerText = String.Empty Then
                Me.DateTo = Date.FromOADate(CDbl(tmpNode.InnerText))
            Else
                Me.DateTo = Nothing
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.Description)).Item(0)
            If tmpNode IsNot Nothing Then
                Me.Description = tmpNode.InnerText
            End If

            ' A missing element leaves the property as it was, so values set before the call
            ' survive.
            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.EmployeeCount)).Item(0)
            If tmpNode IsNot Nothing Then
                ' Text is converted to Integer implicitly, so text that is not an integer raises
                ' an exception partway through the fill.
                Me.EmployeeCount = tmpNode.InnerText
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.EmployeeTypeCode)).Item(0)
            If tmpNode IsNot Nothing Then
                Me.EmployeeTypeCode = tmpNode.InnerText
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.NumberofDays)).Item(0)
            If tmpNode IsNot Nothing Then
                Me.NumberofDays = tmpNode.InnerText
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.OccupationCode)).Item(0)
            If tmpNode IsNot Nothing Then
                Me.OccupationCode = tmpNode.InnerText
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.UnitID)).Item(0)
            If tmpNode IsNot Nothing Then
                Me.UnitID = tmpNode.InnerText
            End If

            tmpNode = myDocument.GetElementsByTagName(MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.CustomFields)).Item(0)
            If tmpNode IsNot Nothing Then
                ' Handle Custom Fields
                For Each tmpNode1 In tmpNode.ChildNodes
                    For Each tmpChildNode In tmpNode1.ChildNodes
                        ' Each item element inside a category element becomes one CustomField; the
                        ' item must carry ID, Text and RequiredField attributes and its category
                        ' must carry Text and ColCount, or reading the attribute value fails on
                        ' Nothing.
                        currentCustomFields = New CustomField(tmpChildNode.Attributes("ID").Value, _
                                                              tmpChildNode.Name, _
                                                              tmpChildNode.Attributes("Text").Value, _
                                                              tmpChildNode.InnerText, _
                                                              CBool(tmpChildNode.Attributes("RequiredField").Value), _
                                                              tmpNode1.Attributes("Text").Value, _
                                                              CInt(tmpNode1.Attributes("ColCount").Value))
                        ' Appends to the existing list, so calling FillDetails twice on the same
                        ' object adds every custom field twice.
                        Me.CustomFields.Add(currentCustomFields)
                    Next
                Next
            End If
        End Sub

        ''' <summary>
        ''' Builds the XML in the layout FillDetails reads, with the root node added to the document
        ''' only after all children are attached.
        ''' </summary>
        Public Overrides Function GetXML() As String
            Dim myDocument As New XmlDocument
            Dim xmlString As String
            Dim tmpCategoryNode As XmlNode

            Dim rootNode As XmlNode = myDocument.CreateNode(
                XmlNodeType.Element,
                RootElementName,
                "")

            Dim NewNode As XmlNode

            ' Handle General Properties
            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.DateFrom), "")

            If Me.DateFrom Is Nothing Then
                NewNode.InnerText = String.Empty
            Else

                ' The double is turned into text implicitly, and CDbl reads it back in
                ' FillDetails; both conversions follow the current culture, so its decimal
                ' separator affects the round trip.
                NewNode.InnerText = Me.DateFrom.Value.ToOADate

            End If

            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.DateTo), "")

            If Me.DateTo Is Nothing Then
                NewNode.InnerText = String.Empty
            Else

                NewNode.InnerText = Me.DateTo.Value.ToOADate

            End If

            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.EmployeeTypeCode), "")
            NewNode.InnerText = Me.EmployeeTypeCode
            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.OccupationCode), "")
            NewNode.InnerText = Me.OccupationCode
            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.Description), "")
            NewNode.InnerText = Me.Description
            rootNode.AppendChild(NewNode)


            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.UnitID), "")
            ' Integers are always written, so zero becomes "0" and the element is never empty for
            ' FillDetails.
            NewNode.InnerText = Me.UnitID
            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.NumberofDays), "")
            NewNode.InnerText = Me.NumberofDays
            rootNode.AppendChild(NewNode)

            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.EmployeeCount), "")
            NewNode.InnerText = Me.EmployeeCount
            rootNode.AppendChild(NewNode)

            ' Handle Custom Fields
            NewNode = myDocument.CreateNode(XmlNodeType.Element, MainHelper.GetPropertyName(Function(X As JobRequisitionRequest) X.CustomFields), "")
            ' Starts empty so that only category child nodes fill the custom fields container.
            NewNode.InnerText = ""
            rootNode.AppendChild(NewNode)

            ' Groups by the pair of name and column count, so fields in "A" with ColCount 2,
            ' fields in "A" with ColCount 3 and fields in "B" give three category nodes; an empty
            ' CustomFields list leaves the container element empty.
            Dim myCustomFieldCateogries =
                From C In CustomFields
                Group By CategoryName = C.CategoryName,
                         CategoryColCount = C.CategoryColCount
                Into Group
                Select CategoryName, CustomFields = Group, CategoryColCount

            For Each categoryGroup In myCustomFieldCateogries

                tmpCategoryNode = CreateCategory(myDocument, categoryGroup.CategoryName, categoryGroup.CategoryColCount)
                For Each field In categoryGroup.CustomFields
                    ' CStr on the Boolean gives "True" or "False", which CBool in FillDetails
                    ' turns back into the same value.
                    Dim NewCustomFieldNode As XmlNode = CreateItem(myDocument, field.ControlID, field.ControlType, field.FieldName, field.FieldValue, CStr(field.RequiredField))
                    tmpCategoryNode.AppendChild(NewCustomFieldNode)
                Next
                NewNode.AppendChild(tmpCategoryNode)

            Next

            myDocument.AppendChild(rootNode)
            ' InnerXml returns the markup of the nodes only; no XML declaration is created here.
            xmlString = myDocument.InnerXml
            Return xmlString

        End Function

        Public Overrides ReadOnly Property RequestTypeID As Integer
            Get
                ' Fixed identifier for this kind of request; every instance reports 5.
                Return 5
            End Get
        End Property
    End Class
End Namespace
