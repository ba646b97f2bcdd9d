' Holds a change request made of paired Old and New values, a movement date, an employee number, a
' salary figure with a change amount, and three lists: MovmentTypes, AllowanceDetails and
' TicketDetails. GetXML writes each scalar as a child of the shared root element and each list
' item as a sub-request element. FillDetails reads them back by element name, so element order
' does not matter but names must match on both sides. Numbers, dates and Booleans pass through
' text using implicit VB conversions in the current culture. FillDetails appends to the lists
' without clearing them, so calling it twice duplicates their items.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports System.Xml
Imports Raldano.Core

Namespace Bayan.Entities.Extensions.WFRequests
Public Class StatesChangeRequest
    Inherits Request

#Region "Properties"

    ''' <summary>
    ''' String properties are copied verbatim in both directions; only the Date, Integer, Decimal
    ''' and Boolean properties go through a conversion on read and write.
    ''' </summary>
    Public Property MonthsPerTicketEntitlementsNew() As String
    Public Property MonthsPerTicketEntitlementsOld() As String
    Public Property EmployeeNumber() As String
    ''' <summary>
    ''' Nullable: an empty element in the XML means no date, and GetXML writes an empty element when
    ''' the date is Nothing.
    ''' </summary>
    Public Property MovmentDate() As Date?
    Public Property Description() As String

    ''' <summary>
    ''' FillDetails converts the text of these Integer properties implicitly, so a present element
    ''' must hold an integer, and empty text fails. GetXML writes 0 when the value is unset.
    ''' </summary>
    Public Property AdminUnitUnitIDOld() As Integer
    Public Property AdminUnitUnitIDNew() As Integer
    Public Property OccupationCodeOld() As String
    Public Property OccupatationCodeNew() As String
    Public Property GradeCodeOld() As String
    Public Property GradeCodeNew() As String
    ''' <summary>
    ''' These Decimal properties are written and parsed as text in the current culture.
    ''' </summary>
    Public Property SalarOld() As Decimal
    Public Property SalaryChangeAmount() As Decimal
    Public Property MaritalStatesCodeOld() As String
    Public Property MaritalStatesCodeNew() As String

    Public Property AccommodationNew() As String
    ''' <summary>
    ''' Booleans travel as True or False text, which is the form VB gives when a Boolean is
    ''' converted to String.
    ''' </summary>
    Public Property EligibilityNew() As Boolean
    Public Property AccommodationOld() As String
    Public Property EligibilityOld() As Boolean

    Public Property SCTypeOld() As String
    Public Property SCValueOld() As String
    Public Property SCTypeNew() As String
    Public Property SCValueNew() As String

    Public Property TicketClassCodeOld() As String
    Public Property TicketClassCodeNew() As String
    Public Property TicketSectorCodeOld() As String
    Public Property TicketSectorCodeNew() As String

    ''' <summary>
    ''' These overtime values are strings, unlike the Boolean EligibilityOld and EligibilityNew, so
    ''' they pass through without conversion.
    ''' </summary>
    Public Property OverTimeEligibilityOld() As String
    Public Property OverTimeEligibilityNew() As String
    ''' <summary>
    ''' The list properties start empty, so FillDetails can add to them and GetXML can enumerate
    ''' them without null checks.
    ''' </summary>
    Public Property TicketDetails() As New List(Of TicketChangeRequest)

    ''' <summary>
    ''' The property shares its name with its element type; where MovmentTypes is used as a value
    ''' inside this class, it refers to this list.
    ''' </summary>
    Public Property MovmentTypes() As New List(Of MovmentTypes)

    Public Property AllowanceDetails() As New List(Of AllowanceChangeRequest)


#End Region
    ''' <summary>
    ''' Fills the details from xml.
    ''' </summary>
    ''' <param name="pmRequestDetails">The request details in its xml format.</param>
    Overrides Sub FillDetails(ByVal pmRequestDetails As String)

        ' Reads each scalar and list from the XML, then the custom fields; nothing is cleared
        ' beforehand.
        Dim lmDoc As New XmlDocument
        Dim lmMovmentTypes As MovmentTypes
        Dim lmNode As XmlNode
        ' lmTypeNodes holds each list entry, and lmTypeNode holds the field element found inside
        ' it; both are reused across all three lists.
        Dim lmTypeNodes As XmlNode
        Dim lmTypeNode As XmlElement

        ' With no resolver, external DTDs or entities referenced by the input are not fetched
        ' while loading.
        lmDoc.XmlResolver = Nothing
        lmDoc.LoadXml(pmRequestDetails)
        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MovmentDate)).Item(0)
        If Not lmNode Is Nothing Then
            ' An absent element leaves MovmentDate as it was, and an empty one clears it. Any
            ' other text is converted to a Double and read as an OA date whose fraction is the
            ' time of day, so a number ending in .5 gives noon.
            If lmNode.InnerText <> "" Then
                MovmentDate = Date.FromOADate(lmNode.InnerText)
            Else
                MovmentDate = Nothing
            End If

        End If

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.EmployeeNumber)).Item(0)
        If Not lmNode Is Nothing Then EmployeeNumber = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MovmentTypes)).Item(0)

        If Not lmNode Is Nothing Then
            ' Each child of the movement types element becomes one entry, whatever its name.
            ' Item(name) returns the first child element with that name, or Nothing, which leaves
            ' that field unset.
            For Each lmTypeNodes In lmNode.ChildNodes
                lmMovmentTypes = New MovmentTypes


                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As MovmentTypes) X.MovmentTypeCode))
                If Not lmTypeNode Is Nothing Then lmMovmentTypes.MovmentTypeCode = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As MovmentTypes) X.MovmentTypeName))
                If Not lmTypeNode Is Nothing Then lmMovmentTypes.MovmentTypeName = lmTypeNode.InnerText

                ' Adds the entry to the list property; an entry is added even when neither child
                ' was found.
                MovmentTypes.Add(lmMovmentTypes)


            Next
        End If

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.Description)).Item(0)
        If Not lmNode Is Nothing Then Description = lmNode.InnerText

        ' Each scalar below is optional, and an absent element leaves the property unchanged.
        ' Because GetElementsByTagName searches the whole document, the first element with that
        ' name wins wherever it sits.
        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MonthsPerTicketEntitlementsOld)).Item(0)
        If Not lmNode Is Nothing Then MonthsPerTicketEntitlementsOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MonthsPerTicketEntitlementsNew)).Item(0)
        If Not lmNode Is Nothing Then MonthsPerTicketEntitlementsNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.AdminUnitUnitIDOld)).Item(0)
        ' The text is converted to Integer implicitly: text such as 12 gives 12, while empty or
        ' non-numeric text raises an exception and stops the read.
        If Not lmNode Is Nothing Then AdminUnitUnitIDOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.AdminUnitUnitIDNew)).Item(0)
        If Not lmNode Is Nothing Then AdminUnitUnitIDNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.OccupationCodeOld)).Item(0)
        If Not lmNode Is Nothing Then OccupationCodeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.OccupatationCodeNew)).Item(0)
        If Not lmNode Is Nothing Then OccupatationCodeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.GradeCodeOld)).Item(0)
        If Not lmNode Is Nothing Then GradeCodeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.GradeCodeNew)).Item(0)
        If Not lmNode Is Nothing Then GradeCodeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SalarOld)).Item(0)
        ' The text is converted to Decimal implicitly in the current culture; empty text raises an
        ' exception.
        If Not lmNode Is Nothing Then SalarOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SalaryChangeAmount)).Item(0)
        If Not lmNode Is Nothing Then SalaryChangeAmount = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MaritalStatesCodeOld)).Item(0)
        If Not lmNode Is Nothing Then MaritalStatesCodeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.MaritalStatesCodeNew)).Item(0)
        If Not lmNode Is Nothing Then MaritalStatesCodeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.AccommodationOld)).Item(0)
        If Not lmNode Is Nothing Then AccommodationOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.AccommodationNew)).Item(0)
        If Not lmNode Is Nothing Then AccommodationNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.EligibilityOld)).Item(0)
        ' The text is converted to Boolean implicitly: True or False text, as GetXML writes it,
        ' maps back to the same value, and numeric text also converts, with zero giving False.
        If Not lmNode Is Nothing Then EligibilityOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.EligibilityNew)).Item(0)
        If Not lmNode Is Nothing Then EligibilityNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SCTypeOld)).Item(0)
        If Not lmNode Is Nothing Then SCTypeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SCValueOld)).Item(0)
        If Not lmNode Is Nothing Then SCValueOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SCTypeNew)).Item(0)
        If Not lmNode Is Nothing Then SCTypeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.SCValueNew)).Item(0)
        If Not lmNode Is Nothing Then SCValueNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.TicketClassCodeOld)).Item(0)
        If Not lmNode Is Nothing Then TicketClassCodeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.TicketClassCodeNew)).Item(0)
        If Not lmNode Is Nothing Then TicketClassCodeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.TicketSectorCodeOld)).Item(0)
        If Not lmNode Is Nothing Then TicketSectorCodeOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.TicketSectorCodeNew)).Item(0)
        If Not lmNode Is Nothing Then TicketSectorCodeNew = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.OverTimeEligibilityOld)).Item(0)
        If Not lmNode Is Nothing Then OverTimeEligibilityOld = lmNode.InnerText

        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.OverTimeEligibilityNew)).Item(0)
        If Not lmNode Is Nothing Then OverTimeEligibilityNew = lmNode.InnerText

        ' Allowance entries follow the same pattern as movement types. Each child yields one
        ' AllowanceChangeRequest; children that are absent leave their fields at the defaults, and
        ' present ones are converted implicitly to the property types.
        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.AllowanceDetails)).Item(0)

        If Not lmNode Is Nothing Then
            For Each lmTypeNodes In lmNode.ChildNodes
                Dim lmAllowance As New AllowanceChangeRequest

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As AllowanceChangeRequest) X.AllowanceCode))
                If Not lmTypeNode Is Nothing Then lmAllowance.AllowanceCode = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As AllowanceChangeRequest) X.CurrentAmount))
                If Not lmTypeNode Is Nothing Then lmAllowance.CurrentAmount = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As AllowanceChangeRequest) X.ChangeAmount))
                If Not lmTypeNode Is Nothing Then lmAllowance.ChangeAmount = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As AllowanceChangeRequest) X.NewAmount))
                If Not lmTypeNode Is Nothing Then lmAllowance.NewAmount = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As AllowanceChangeRequest) X.State))
                If Not lmTypeNode Is Nothing Then lmAllowance.State = lmTypeNode.InnerText

                AllowanceDetails.Add(lmAllowance)

            Next
        End If

        ' Ticket entries give one TicketChangeRequest per child element, read field by field like
        ' the allowance entries.
        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As StatesChangeRequest) X.TicketDetails)).Item(0)
        If Not lmNode Is Nothing Then
            For Each lmTypeNodes In lmNode.ChildNodes
                Dim lmTicket As New TicketChangeRequest

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As TicketChangeRequest) X.DependantNumber))
                If Not lmTypeNode Is Nothing Then lmTicket.DependantNumber = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As TicketChangeRequest) X.DependantName))
                If Not lmTypeNode Is Nothing Then lmTicket.DependantName = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As TicketChangeRequest) X.MonthPerTicketOld))
                If Not lmTypeNode Is Nothing Then lmTicket.MonthPerTicketOld = lmTypeNode.InnerText

                lmTypeNode = lmTypeNodes.Item(GetPropertyName(Function(X As TicketChangeRequest) X.MonthPerTicketNew))
                If Not lmTypeNode Is Nothing Then lmTicket.MonthPerTicketNew = lmTypeNode.InnerText

                ' Each ticket entry is added even when none of its fields were found.
                TicketDetails.Add(lmTicket)


            Next
        End If

        ' Read custom fields
        lmNode = lmDoc.GetElementsByTagName(GetPropertyName(Function(X As WarningRequest) X.CustomFields)).Item(0)
        ' The element name comes from the CustomFields property of WarningRequest, and GetXML
        ' builds it with the same expression, so writer and reader agree on it.
        If Not lmNode Is Nothing Then

            ' Category elements are the direct children, and their Text and ColCount attributes
            ' are copied onto every field inside them.
            For Each catNode As XmlNode In lmNode.ChildNodes

                For Each cfNode As XmlNode In catNode.ChildNodes
                    ' RequiredField and ColCount are passed as raw attribute strings and converted
                    ' implicitly to the constructor's parameter types; any missing attribute
                    ' raises an exception.
                    Dim cf As New CustomField(cfNode.Attributes("ID").Value, cfNode.Name, _
                                              cfNode.Attributes("Text").Value, cfNode.InnerText, _
                                              cfNode.Attributes("RequiredField").Value, _
                                              catNode.Attributes("Text").Value, catNode.Attributes("ColCount").Value)

                    ' Fields are appended to CustomFields without clearing it first.
                    CustomFields.Add(cf)

                Next

            Next

        End If
    End Sub


    ''' <summary> 
    ''' Gets the XML string of the request.
    ''' </summary>
    ''' <returns>The request XML string.</returns>
    Overrides Function GetXML() As String
        ' Builds the XML in the layout FillDetails reads: scalar children of the root, three lists
        ' of sub-request entries, and the grouped custom fields.
        Dim lmDoc As New XmlDocument
        Dim lmRoot As XmlNode, lmNode As XmlNode, lmSubNode As XmlNode, lmTypeNode As XmlNode

        ' Everything is built under a detached root, which is added to the document at the end.
        lmRoot = lmDoc.CreateNode(XmlNodeType.Element, Request.RootElementName, "")

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.EmployeeNumber), "")
        lmNode.InnerText = EmployeeNumber
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MovmentDate), "")
        ' A date is written as its OA number, the form FillDetails reads, so a time of noon shows
        ' as a fraction of .5. A missing date is written as an empty element, which FillDetails
        ' turns back into Nothing.
        If MovmentDate IsNot Nothing Then

            lmNode.InnerText = MovmentDate.Value.ToOADate()
        Else
            lmNode.InnerText = ""
        End If

        lmRoot.AppendChild(lmNode)

        ' The list element is attached to the root before its items are added; lmNode keeps
        ' pointing at it, so items appended later still land inside it.
        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MovmentTypes), "")
        lmNode.InnerText = ""
        lmRoot.AppendChild(lmNode)

        For Each lmMovmentType As MovmentTypes In MovmentTypes
            ' Each entry is a SubRequestElementName element holding one child per field;
            ' FillDetails reads every child of the list element regardless of this name.
            lmSubNode = lmDoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            lmNode.AppendChild(lmSubNode)

            ' Child names come from MovmentTypes properties, matching the names FillDetails passes
            ' to Item.
            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As MovmentTypes) X.MovmentTypeCode), "")
            lmTypeNode.InnerText = lmMovmentType.MovmentTypeCode
            lmSubNode.AppendChild(lmTypeNode)

            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As MovmentTypes) X.MovmentTypeName), "")
            lmTypeNode.InnerText = lmMovmentType.MovmentTypeName
            lmSubNode.AppendChild(lmTypeNode)

        Next

        ' GetXML writes an element for every scalar that FillDetails reads, so a round trip
        ' restores them all.
        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.Description), "")
        lmNode.InnerText = Description
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MonthsPerTicketEntitlementsOld), "")
        lmNode.InnerText = MonthsPerTicketEntitlementsOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MonthsPerTicketEntitlementsNew), "")
        lmNode.InnerText = MonthsPerTicketEntitlementsNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.AccommodationOld), "")
        lmNode.InnerText = AccommodationOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.AccommodationNew), "")
        lmNode.InnerText = AccommodationNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.EligibilityOld), "")
        ' Booleans become True or False here; EligibilityOld set to True is written as True and
        ' read back as True.
        lmNode.InnerText = EligibilityOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.EligibilityNew), "")
        lmNode.InnerText = EligibilityNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.AdminUnitUnitIDOld), "")
        ' An unset Integer is written as 0, so it reads back as 0 rather than as an absent value.
        lmNode.InnerText = AdminUnitUnitIDOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.AdminUnitUnitIDNew), "")
        lmNode.InnerText = AdminUnitUnitIDNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.OccupationCodeOld), "")
        lmNode.InnerText = OccupationCodeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.OccupatationCodeNew), "")
        lmNode.InnerText = OccupatationCodeNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.GradeCodeOld), "")
        lmNode.InnerText = GradeCodeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.GradeCodeNew), "")
        lmNode.InnerText = GradeCodeNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.OverTimeEligibilityOld), "")
        lmNode.InnerText = OverTimeEligibilityOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.OverTimeEligibilityNew), "")
        lmNode.InnerText = OverTimeEligibilityNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MaritalStatesCodeOld), "")
        lmNode.InnerText = MaritalStatesCodeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.MaritalStatesCodeNew), "")
        lmNode.InnerText = MaritalStatesCodeNew
        lmRoot.AppendChild(lmNode)

        ' TicketClassCodeOld is written before the sector codes and TicketClassCodeNew after them;
        ' because reading is by name, this order has no effect.
        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.TicketClassCodeOld), "")
        lmNode.InnerText = TicketClassCodeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.TicketSectorCodeOld), "")
        lmNode.InnerText = TicketSectorCodeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.TicketSectorCodeNew), "")
        lmNode.InnerText = TicketSectorCodeNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.TicketClassCodeNew), "")
        lmNode.InnerText = TicketClassCodeNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SCTypeOld), "")
        lmNode.InnerText = SCTypeOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SCValueOld), "")
        lmNode.InnerText = SCValueOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SCTypeNew), "")
        lmNode.InnerText = SCTypeNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SCValueNew), "")
        lmNode.InnerText = SCValueNew
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SalarOld), "")
        ' Decimal text uses the current culture, matching how FillDetails parses it. A value such
        ' as 1500.75 appears as 1500,75 under a comma-decimal culture and round-trips only if both
        ' sides share that culture.
        lmNode.InnerText = SalarOld
        lmRoot.AppendChild(lmNode)

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.SalaryChangeAmount), "")
        lmNode.InnerText = SalaryChangeAmount
        lmRoot.AppendChild(lmNode)

        ' The allowance list element goes to the root before its entries, like the movement types,
        ' and it is written even when the list is empty.
        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.AllowanceDetails), "")
        lmNode.InnerText = ""
        lmRoot.AppendChild(lmNode)

        For Each lmAllowance As AllowanceChangeRequest In AllowanceDetails
            lmSubNode = lmDoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            lmNode.AppendChild(lmSubNode)

            ' Children are named from AllowanceChangeRequest properties, the same names
            ' FillDetails looks up with Item.
            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As AllowanceChangeRequest) X.AllowanceCode), "")
            lmTypeNode.InnerText = lmAllowance.AllowanceCode
            lmSubNode.AppendChild(lmTypeNode)

            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As AllowanceChangeRequest) X.CurrentAmount), "")
            lmTypeNode.InnerText = lmAllowance.CurrentAmount
            lmSubNode.AppendChild(lmTypeNode)

            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As AllowanceChangeRequest) X.ChangeAmount), "")
            lmTypeNode.InnerText = lmAllowance.ChangeAmount
            lmSubNode.AppendChild(lmTypeNode)

            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As AllowanceChangeRequest) X.NewAmount), "")
            lmTypeNode.InnerText = lmAllowance.NewAmount
            lmSubNode.AppendChild(lmTypeNode)

            lmTypeNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As AllowanceChangeRequest) X.State), "")
            lmTypeNode.InnerText = lmAllowance.State
            lmSubNode.AppendChild(lmTypeNode)

        Next

        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As StatesChangeRequest) X.TicketDetails), "")
        lmNode.InnerText = ""
        lmRoot.AppendChild(lmNode)

        ' Ticket entries are written like allowance entries, with four children per entry.
        For Each lmTicket As TicketChangeRequest In TicketDetails
            Dim lmTicketNode As XmlNode
            lmSubNode = lmDoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            ' As with the other lists, each entry node is attached before its children are filled
            ' in.
            lmNode.AppendChild(lmSubNode)

            lmTicketNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As TicketChangeRequest) X.DependantNumber), "")
            lmTicketNode.InnerText = lmTicket.DependantNumber
            lmSubNode.AppendChild(lmTicketNode)

            lmTicketNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As TicketChangeRequest) X.DependantName), "")
            lmTicketNode.InnerText = lmTicket.DependantName
            lmSubNode.AppendChild(lmTicketNode)

            lmTicketNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As TicketChangeRequest) X.MonthPerTicketOld), "")
            lmTicketNode.InnerText = lmTicket.MonthPerTicketOld
            lmSubNode.AppendChild(lmTicketNode)

            lmTicketNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As TicketChangeRequest) X.MonthPerTicketNew), "")
            lmTicketNode.InnerText = lmTicket.MonthPerTicketNew
            lmSubNode.AppendChild(lmTicketNode)

        Next

        ' Custom fields 
        lmNode = lmDoc.CreateNode(XmlNodeType.Element, GetPropertyName(Function(X As WarningRequest) X.CustomFields), "")
        lmNode.InnerText = ""
        lmRoot.AppendChild(lmNode)

        ' Fields are grouped by both category name and column count, with groups in order of first
        ' appearance. For example, fields A and C in category X with 2 columns and field B in Y
        ' with 1 become category X holding A then C, followed by Y holding B.
        Dim lmGroup = From cf In CustomFields Group By cf.CategoryName, cf.CategoryColCount Into Group
                      Select CategoryName, CustomFields = Group, CategoryColCount

        For Each cat In lmGroup
            Dim lmCatNode = CreateCategory(lmDoc, cat.CategoryName, cat.CategoryColCount)

            For Each cf In cat.CustomFields
                ' Each item is attached to its category, and the category to the custom fields
                ' element, which is already in the root.
                Dim lmItemNode = CreateItem(lmDoc, cf.ControlID, cf.ControlType, cf.FieldName, cf.FieldValue, cf.RequiredField)
                lmCatNode.AppendChild(lmItemNode)

            Next

            lmNode.AppendChild(lmCatNode)

        Next

        ' Attaching the root last makes it the document element.
        lmDoc.AppendChild(lmRoot)

        ' No declaration node was added, so InnerXml returns the markup without an XML
        ' declaration; this string is what FillDetails takes back.
        Return lmDoc.InnerXml

    End Function

    ''' <summary>
    ''' Fixed type identifier; SalaryAdvanceRequest returns 9 and SalaryTransferRequest returns 10.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID() As Integer
        Get
            Return 2
        End Get
    End Property

End Class
End Namespace
