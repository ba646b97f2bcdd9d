' Base class for workflow requests. Shared lookups turn a request type ID string into the entry
' page and summary page paths, and shared properties fix the root and sub-request element names.
' CreateItem and CreateCategory build the custom field nodes. Each subclass supplies its numeric
' RequestTypeID and the GetXML and FillDetails pair that writes and reads its body, including the
' CustomFields list held here.
Namespace Bayan.Entities.Extensions.WFRequests
    Public MustInherit Class Request
        ''' <summary>
        ''' Matches the ID text exactly, so an Integer ID must be passed in its plain decimal form.
        ''' For example, "8" gives PublicHolidayWorkRequestSummary.aspx, while "08", " 8" or an
        ''' unlisted ID such as "15" falls to the custom request summary page.
        ''' </summary>
        Public Shared Function GetRequestSummaryPath(ByVal RequestTypeID As String) As String
            Select Case RequestTypeID
                Case "1"
                    Return "/Forms/Workflow/VacationRequestSummary.aspx"
                Case "5"
                    Return "/Forms/Workflow/JobRequisitionRequestSummary.aspx"
                Case "7"
                    Return "/Forms/Workflow/LoanRequestSummary.aspx"
                Case "8"
                    Return "/Forms/Workflow/PublicHolidayWorkRequestSummary.aspx"
                Case "4"
                    Return "/Forms/Workflow/RecognitionRequestSummary.aspx"
                Case "9"
                    Return "/Forms/Workflow/SalaryAdvanceRequestSummary.aspx"
                Case "10"
                    Return "/Forms/Workflow/SalaryTransferRequestSummary.aspx"
                Case "2"
                    Return "/Forms/Workflow/StatesChangeSummary.aspx"
                Case "6"
                    Return "/Forms/Workflow/TerminationRequestSummary.aspx"
                Case "3"
                    Return "/Forms/Workflow/WarningRequestSummary.aspx"
                Case "11"
                    Return "/Forms/Workflow/ChangePersonalInformationsRequestSummary.aspx"
                Case "12"
                    Return "/Forms/Workflow/OverTimeSummary.aspx"
                Case "13"
                    Return "/Forms/Workflow/TicketsRequestSummary.aspx"
                Case "14"
                    Return "/Forms/Workflow/NewHireRequestSummary.aspx"
                Case Else
                    Return "/Forms/Workflow/CustomeRequestSummary.aspx"
            End Select
        End Function
        ''' <summary>
        ''' Uses the same ID set as GetRequestSummaryPath but returns the entry page. The two Select
        ''' Case lists must stay in step, or a type gets its own entry page but the custom summary
        ''' page, or the reverse.
        ''' </summary>
        Public Shared Function GetRequestPath(ByVal RequestTypeID As String) As String
            Select Case RequestTypeID
                Case "1"
                    Return "/Forms/Workflow/VacationRequest.aspx"
                Case "5"
                    Return "/Forms/Workflow/JobRequisitionRequest.aspx"
                Case "7"
                    Return "/Forms/Workflow/LoanRequest.aspx"
                Case "8"
                    Return "/Forms/Workflow/PublicHolidayWorkRequest.aspx"
                Case "4"
                    Return "/Forms/Workflow/RecognitionRequest.aspx"
                Case "9"
                    Return "/Forms/Workflow/SalaryAdvanceRequest.aspx"
                Case "10"
                    Return "/Forms/Workflow/SalaryTransferRequest.aspx"
                Case "2"
                    Return "/Forms/Workflow/StatesChangeRequest.aspx"
                Case "6"
                    Return "/Forms/Workflow/TerminationRequest.aspx"
                Case "3"
                    Return "/Forms/Workflow/WarningRequest.aspx"
                Case "11"
                    Return "/Forms/Workflow/ChangePersonalInformationsRequest.aspx"
                Case "12"
                    Return "/Forms/Workflow/OverTimeRequest.aspx"
                Case "13"
                    Return "/Forms/Workflow/TicketsRequest.aspx"
                Case "14"
                    Return "/Forms/Workflow/NewHireRequest.aspx"
                Case Else
                    Return "/Forms/Workflow/CustomeRequest.aspx"
            End Select
        End Function
        ''' <summary>
        ''' Top element that both GetXML methods build. The FillDetails methods find their elements
        ''' by tag name anywhere in the document and never check this name.
        ''' </summary>
        Public Shared ReadOnly Property RootElementName() As String
            Get
                Return "WFRequest"
            End Get
        End Property
        ''' <summary>
        ''' Wrapper element that PublicHolidaysRequest.GetXML writes once per employee.
        ''' </summary>
        Public Shared ReadOnly Property SubRequestElementName() As String
            Get
                Return "SubRequest"
            End Get
        End Property
        ''' <summary>
        ''' Empty for each new request. FillDetails appends to it, so it holds only the parsed
        ''' fields when it was empty before parsing.
        ''' </summary>
        Public Property CustomFields As New List(Of CustomField)
        Public MustOverride Function GetXML() As String
        Public MustOverride Sub FillDetails(ByVal pmRequestDetails As String)
        ''' <summary>
        ''' Builds one field element named after pmControlType, so the control type survives only as
        ''' the tag name. The element gets ID, Text and RequiredField attributes and the value as
        ''' its text. It is created by pmdoc but not attached, so the caller must append it.
        ''' </summary>
        Public Function CreateItem(ByVal pmdoc As Xml.XmlDocument, ByVal pmControlID As String, ByVal pmControlType As String, ByVal pmFieldName As String, ByVal pmFieldValue As String, ByVal pmRequired As String) As Xml.XmlNode
            Dim oItem As Xml.XmlNode = pmdoc.CreateNode(Xml.XmlNodeType.Element, pmControlType, "")
            Dim oAttribute As Xml.XmlAttribute
            oAttribute = pmdoc.CreateAttribute("ID")
            oAttribute.Value = pmControlID
            oItem.Attributes.Append(oAttribute)

            oAttribute = pmdoc.CreateAttribute("Text")
            oAttribute.Value = pmFieldName
            oItem.Attributes.Append(oAttribute)

            oAttribute = pmdoc.CreateAttribute("RequiredField")
            oAttribute.Value = pmRequired
            oItem.Attributes.Append(oAttribute)

            oItem.InnerText = pmFieldValue
            Return oItem
        End Function

        ''' <summary>
        ''' Builds an unattached Category element whose Text and ColCount attributes are copied into
        ''' each field of the group when read back. ColCount is written with CStr, so 3 becomes "3".
        ''' </summary>
        Public Function CreateCategory(ByRef pmdoc As Xml.XmlDocument, ByVal pmText As String, ByVal pmColCount As Integer) As Xml.XmlNode
            Dim oItem As Xml.XmlNode = pmdoc.CreateNode(Xml.XmlNodeType.Element, "Category", "")
            Dim oAttribute As Xml.XmlAttribute
            oAttribute = pmdoc.CreateAttribute("Text")
            oAttribute.Value = pmText
            oItem.Attributes.Append(oAttribute)

            oAttribute = pmdoc.CreateAttribute("ColCount")
            oAttribute.Value = CStr(pmColCount)
            oItem.Attributes.Append(oAttribute)

            Return oItem

        End Function




        ''' <summary>
        ''' Subclasses either return a fixed number, as PublicHolidaysRequest does with 8, or
        ''' convert one given at construction, as CustomeRequest does.
        ''' </summary>
        MustOverride ReadOnly Property RequestTypeID As Integer


    End Class
End Namespace
