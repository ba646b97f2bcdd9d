Imports System.Linq.Expressions
Imports System.Xml
Imports Raldano.Core
Imports Raldano.Core.MainHelper

Namespace Bayan.Entities.Extensions.WFRequests

''' <summary>
''' A workflow request for changing an employee's personal details. GetXML and FillDetails must stay
''' in step: the element names, nesting and order one writes are exactly what the other looks up.
''' </summary>
Public Class ChangePersonalInformationsRequest
    Inherits WFRequests.Request

#Region "Properties"
    ''' <summary>
    ''' Written and read as one text element at the root. If FillDetails finds no such element, the
    ''' property keeps whatever value the instance already had.
    ''' </summary>
    Public Property Description As String

    ''' <summary>
    ''' Each name part is its own root element with a name used nowhere else in the written XML.
    ''' FillDetails finds each one by name, so the order GetXML writes them in (4 down to 1,
    ''' Alternate set first) does not affect reading.
    ''' </summary>
    Public Property EmployeeName1 As String
    Public Property EmployeeName2 As String
    Public Property EmployeeName3 As String
    Public Property EmployeeName4 As String

    ''' <summary>
    ''' These are the Alternate twins of the parts above. GetElementsByTagName matches whole tag
    ''' names, so a lookup for EmployeeName1 never returns EmployeeName1Alternate, and the reverse
    ''' holds too.
    ''' </summary>
    Public Property EmployeeName1Alternate As String
    Public Property EmployeeName2Alternate As String
    Public Property EmployeeName3Alternate As String
    Public Property EmployeeName4Alternate As String

    ''' <summary>
    ''' Because tag matching compares whole names, the Address lookup does not pick up the
    ''' AddressAlternate element, even though one name begins with the other.
    ''' </summary>
    Public Property Address As String
    Public Property AddressAlternate As String
    ''' <summary>
    ''' POBox, PostalCode and HomePhone are carried as text, not numbers, so a value such as a
    ''' leading-zero postal code comes back from the XML exactly as written.
    ''' </summary>
    Public Property POBox As String
    Public Property PostalCode As String
    Public Property HomePhone As String

    ''' <summary>
    ''' Each dependant also writes a BirthPlace element. As with BirthDate, FillDetails gets the
    ''' root value only because GetXML writes this element before the EmployeeDependants block.
    ''' </summary>
    Public Property BirthPlace As String
    ''' <summary>
    ''' GetXML writes Nothing as an empty element, and FillDetails reads that back as Nothing. A set
    ''' value goes through ToOADate and FromOADate, which keep the time of day as the fractional
    ''' part.
    ''' </summary>
    Public Property BirthDate As Nullable(Of Date)

    ''' <summary>
    ''' Stored and read as raw text. Neither GetXML nor FillDetails checks the format of these
    ''' values.
    ''' </summary>
    Public Property Email As String
    Public Property BusinessEmail As String
    Public Property NationalNumber As String
    ''' <summary>
    ''' Codes are carried exactly as given. Nothing in this class checks them against a list of
    ''' valid codes.
    ''' </summary>
    Public Property ReligionCode As String
    Public Property NationalityCode As String
    Public Property MobileNumber As String
    Public Property MaritalStateCode As String
    Public Property BloodTypeCode As String

    ''' <summary>
    ''' These start as new instances, so by default GetXML writes their fields. Nothing is only
    ''' reached by assignment.
    ''' </summary>
    Public Property OfficialDocument As New OfficialDocuments
    ''' <summary>
    ''' If this is set to Nothing, GetXML still writes an empty wrapper. FillDetails then builds a
    ''' new DependantOfficialDocuments from it, so Nothing comes back as an instance whose
    ''' ExpiryDate and IssueDate are both Nothing.
    ''' </summary>
    Public Property DependantOfficialDocument As New DependantOfficialDocuments
    ''' <summary>
    ''' The lists start empty. GetXML iterates them without a Nothing check, so they must not be set
    ''' to Nothing.
    ''' </summary>
    Public Property EmployeeDependants As New List(Of EmployeeDependants)
    ''' <summary>
    ''' Each list keeps its order through a round trip, because GetXML writes items in list order
    ''' and FillDetails appends them in document order.
    ''' </summary>
    Public Property EmployeeDegrees As New List(Of EmployeeDegrees)
    Public Property EmployeeLanguages As New List(Of EmployeeLanguages)
    Public Property EmployeePrevJobs As New List(Of EmployeePrevJobs)

    ''' <summary>
    ''' Held as one string in a single element, so its whole content sits in the request XML next to
    ''' the other fields.
    ''' </summary>
    Public Property Photo As String
    ''' <summary>
    ''' GetXML writes this first and FillDetails reads it first. Its value is stored as given and
    ''' nothing in this class interprets it.
    ''' </summary>
    Public Property ChangeType As String

#End Region

#Region "Methods"

    ''' <summary>
    ''' Fills this instance from XML in the shape GetXML writes. Element names come from property
    ''' names through GetPropertyName, so renaming a property renames its element, and stored
    ''' requests stop yielding that value. A missing string element leaves the property as it was. A
    ''' present but empty one sets it to an empty string.
    ''' </summary>
    Public Overrides Sub FillDetails(pmRequestDetails As String)
        ' A new document is made on every call, so no parsed state from an earlier call is reused.
        ' Only this instance's lists carry data from one call to the next.
        Dim xmldoc As New XmlDocument
        ' With no resolver, DTDs and external entities referenced by the input are not fetched.
        xmldoc.XmlResolver = Nothing
        ' LoadXml throws XmlException on malformed or empty input, before any property is touched.
        ' A throw later in the method, for example from bad date text or a missing required
        ' element, leaves the properties read so far already changed.
        xmldoc.LoadXml(pmRequestDetails)
        ' Reused for every root-level lookup below. Each lookup overwrites it, so no check depends
        ' on an earlier result.
        Dim node As XmlNode
        ' Indexing the result with (0) gives the first element of this name anywhere in the
        ' document. When there is none it gives Nothing, because XmlNodeList returns Nothing for
        ' an index past its end.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.ChangeType))(0)
        If Not node Is Nothing Then
            Me.ChangeType = node.InnerText
        End If
        ' Like ChangeType and Photo, this tag is matched anywhere in the document. Only the first
        ' match is used, and any later element with the same name is ignored.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Description))(0)
        If Not node Is Nothing Then
            Me.Description = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Photo))(0)
        If Not node Is Nothing Then
            Me.Photo = node.InnerText
        End If
        ' GetElementsByTagName searches the whole document, and each dependant also carries a
        ' BirthDate element. This picks the root one only because GetXML writes the root BirthDate
        ' before the EmployeeDependants block, so keep that order. Unlike the text fields, this
        ' element is read without a Nothing check, so it must be present; empty text leaves
        ' BirthDate unset.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, Nullable(Of Date))(Function(X) X.BirthDate))(0)
        If node.InnerText <> String.Empty Then
            ' The value is an OLE Automation day count, with the fraction as the time of day, so
            ' 1.5 is noon on the day after the epoch FromOADate uses. The text is converted to
            ' Double implicitly under the current culture. The writer and the reader must
            ' therefore agree on the decimal separator.
            Me.BirthDate = Date.FromOADate(node.InnerText)
        End If
        ' The order of these single-value reads does not matter, because each uses its own tag
        ' name. Only names that also appear inside nested blocks depend on where GetXML places
        ' them.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.ReligionCode))(0)
        If Not node Is Nothing Then
            Me.ReligionCode = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BloodTypeCode))(0)
        If Not node Is Nothing Then
            Me.BloodTypeCode = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.PostalCode))(0)
        If Not node Is Nothing Then
            Me.PostalCode = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.POBox))(0)
        If Not node Is Nothing Then
            Me.POBox = node.InnerText
        End If
        ' Dependants carry their own NationalNumber elements too, so the first match in document
        ' order must be the root one. GetXML writes the root NationalNumber before
        ' EmployeeDependants, and that order has to stay.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.NationalNumber))(0)
        If Not node Is Nothing Then
            Me.NationalNumber = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.NationalityCode))(0)
        If Not node Is Nothing Then
            Me.NationalityCode = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.MobileNumber))(0)
        If Not node Is Nothing Then
            Me.MobileNumber = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.MaritalStateCode))(0)
        If Not node Is Nothing Then
            Me.MaritalStateCode = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.HomePhone))(0)
        If Not node Is Nothing Then
            Me.HomePhone = node.InnerText
        End If
        ' The names are read 4 down to 1, Alternate first, in the same order GetXML writes them.
        ' Each lookup stands alone, so changing this order changes nothing.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName4Alternate))(0)
        If Not node Is Nothing Then
            Me.EmployeeName4Alternate = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName3Alternate))(0)
        If Not node Is Nothing Then
            Me.EmployeeName3Alternate = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName2Alternate))(0)
        If Not node Is Nothing Then
            Me.EmployeeName2Alternate = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName1Alternate))(0)
        If Not node Is Nothing Then
            Me.EmployeeName1Alternate = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName4))(0)
        If Not node Is Nothing Then
            Me.EmployeeName4 = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName3))(0)
        If Not node Is Nothing Then
            Me.EmployeeName3 = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName2))(0)
        If Not node Is Nothing Then
            Me.EmployeeName2 = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName1))(0)
        If Not node Is Nothing Then
            Me.EmployeeName1 = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Email))(0)
        If Not node Is Nothing Then
            Me.Email = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BusinessEmail))(0)
        If Not node Is Nothing Then
            Me.BusinessEmail = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Address))(0)
        If Not node Is Nothing Then
            Me.Address = node.InnerText
        End If
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.AddressAlternate))(0)
        If Not node Is Nothing Then
            Me.AddressAlternate = node.InnerText
        End If
        ' Dependants' BirthPlace elements share this name. This read relies on the root BirthPlace
        ' coming before EmployeeDependants in GetXML output; if it were written later, this line
        ' would load the first dependant's birth place.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BirthPlace))(0)
        If Not node Is Nothing Then
            Me.BirthPlace = node.InnerText
        End If
        ' Whole-name matching keeps this lookup apart from the DependantOfficialDocument element.
        ' If the element is absent, OfficialDocument keeps its current value, including the
        ' instance created by As New.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, OfficialDocuments)(Function(X) X.OfficialDocument))(0)
        If Not node Is Nothing Then
            ' The object is built separately and assigned only at the end. A throw while
            ' converting a date therefore leaves the existing OfficialDocument unchanged.
            Dim D As New OfficialDocuments
            Dim subnode As XmlElement
            ' ChildNodes(0) is the SubRequestElementName wrapper that GetXML always writes. The
            ' name indexer returns only a direct child of that wrapper, or Nothing. LoadXml drops
            ' insignificant whitespace by default, so indented XML still has the wrapper as its
            ' first child.
            subnode = node.ChildNodes(0)(GetPropertyName(Of OfficialDocuments, String)(Function(X) X.DocumentNumber))
            If Not subnode Is Nothing Then
                D.DocumentNumber = subnode.InnerText
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of OfficialDocuments, String)(Function(X) X.DocumentTypeCode))
            If Not subnode Is Nothing Then
                D.DocumentTypeCode = subnode.InnerText
            End If
            ' A missing or empty date element sets the date to Nothing.
            subnode = node.ChildNodes(0)(GetPropertyName(Of OfficialDocuments, Nullable(Of Date))(Function(X) X.ExpiryDate))
            If subnode IsNot Nothing AndAlso subnode.InnerText <> String.Empty Then
                D.ExpiryDate = Date.FromOADate(subnode.InnerText)
            Else
                D.ExpiryDate = Nothing
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of OfficialDocuments, Nullable(Of Date))(Function(X) X.IssueDate))
            If subnode IsNot Nothing AndAlso subnode.InnerText <> String.Empty Then
                D.IssueDate = Date.FromOADate(subnode.InnerText)
            Else
                D.IssueDate = Nothing
            End If
            ' IssuePlace is read last. Because the name indexer finds each child by name, the
            ' order of children inside the wrapper does not matter.
            subnode = node.ChildNodes(0)(GetPropertyName(Of OfficialDocuments, String)(Function(X) X.IssuePlace))
            If Not subnode Is Nothing Then
                D.IssuePlace = subnode.InnerText
            End If
            ' The whole object is replaced, so any field missing from the wrapper takes the new
            ' instance's default rather than keeping an earlier value.
            Me.OfficialDocument = D
        End If
        ' Same pattern as OfficialDocument, with DependantNumber added. A wrapper with no
        ' children, which GetXML writes when DependantOfficialDocument is Nothing, still produces
        ' a new instance here rather than Nothing.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, DependantOfficialDocuments)(Function(X) X.DependantOfficialDocument))(0)
        If Not node Is Nothing Then
            ' As with the OfficialDocument block, the object is assigned only after every field is
            ' read, so a conversion error keeps the previous object in place.
            Dim D As New DependantOfficialDocuments
            Dim subnode As XmlElement
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.DocumentNumber))
            If Not subnode Is Nothing Then
                D.DocumentNumber = subnode.InnerText
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, Int32)(Function(X) X.DependantNumber))
            If Not subnode Is Nothing Then
                ' DependantNumber is an Int32 set from text by implicit conversion, so the text
                ' must be numeric. Empty text throws InvalidCastException.
                D.DependantNumber = subnode.InnerText
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.DocumentTypeCode))
            If Not subnode Is Nothing Then
                D.DocumentTypeCode = subnode.InnerText
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, Nullable(Of Date))(Function(X) X.ExpiryDate))
            If subnode IsNot Nothing AndAlso subnode.InnerText <> String.Empty Then
                D.ExpiryDate = Date.FromOADate(subnode.InnerText)
            Else
                D.ExpiryDate = Nothing
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, Nullable(Of Date))(Function(X) X.IssueDate))
            If subnode IsNot Nothing AndAlso subnode.InnerText <> String.Empty Then
                D.IssueDate = Date.FromOADate(subnode.InnerText)
            Else
                D.IssueDate = Nothing
            End If
            subnode = node.ChildNodes(0)(GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.IssuePlace))
            If Not subnode Is Nothing Then
                D.IssuePlace = subnode.InnerText
            End If
            ' The new instance replaces the old one outright. Its fields are not merged with the
            ' earlier values.
            Me.DependantOfficialDocument = D
        End If
        ' If the EmployeeDependants element is missing, the list is left as it is. If the element
        ' is present but has no children, nothing is added.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeDependants))(Function(X) X.EmployeeDependants))(0)
        If Not node Is Nothing Then
            ' Each child is one SubRequestElementName wrapper per dependant, in list order. Items
            ' are appended to the existing list, which is not cleared here. Calling FillDetails
            ' twice on the same instance duplicates them, and the same holds for degrees,
            ' languages, previous jobs and custom fields.
            For Each snode As XmlNode In node.ChildNodes
                ' A new object is made for each wrapper, so every dependant in the XML becomes its
                ' own list entry, even when two wrappers hold the same values.
                Dim D As New EmployeeDependants
                Dim subnode As XmlElement
                ' The indexer only looks at this wrapper's direct children, so the dependant's
                ' BirthDate never collides with the root one. The element must be present; empty
                ' text gives Nothing.
                subnode = snode(GetPropertyName(Of EmployeeDependants, Nullable(Of Date))(Function(X) X.BirthDate))
                If subnode.InnerText <> String.Empty Then
                    D.BirthDate = Date.FromOADate(subnode.InnerText)
                Else
                    D.BirthDate = Nothing
                End If
                ' Optional: if the DependantName element is missing, the new object keeps its
                ' default value.
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantName))
                If Not subnode Is Nothing Then
                    D.DependantName = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantNameAlternate))
                If Not subnode Is Nothing Then
                    D.DependantNameAlternate = subnode.InnerText
                End If
                ' This indexer only looks inside the current wrapper, so unlike the root
                ' BirthPlace lookup it cannot return another dependant's value.
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.BirthPlace))
                If Not subnode Is Nothing Then
                    D.BirthPlace = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantTypeCode))
                If Not subnode Is Nothing Then
                    D.DependantTypeCode = subnode.InnerText
                End If
                ' Read without a Nothing check, like BirthDate above, so every dependant wrapper
                ' must contain an InformDate element. GetXML always writes one, empty when the
                ' date is unset.
                subnode = snode(GetPropertyName(Of EmployeeDependants, Nullable(Of Date))(Function(X) X.InformDate))
                If subnode.InnerText <> String.Empty Then
                    D.InformDate = Date.FromOADate(subnode.InnerText)
                Else
                    D.InformDate = Nothing
                End If
                ' Unlike the two dates, NationalNumber is optional here. A missing element leaves
                ' the new object's default value.
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.NationalNumber))
                If Not subnode Is Nothing AndAlso subnode.InnerText IsNot String.Empty Then
                    D.NationalNumber = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDependants, String)(Function(X) X.SchoolTypeCode))
                If Not subnode Is Nothing Then
                    D.SchoolTypeCode = subnode.InnerText
                End If
                ' The dependant is added only after all its fields are read. A throw partway
                ' through keeps the dependants added before it and drops the current one.
                Me.EmployeeDependants.Add(D)
            Next
        End If

        ' Same structure as dependants: one wrapper per degree, each appended to the existing
        ' list.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeDegrees))(Function(X) X.EmployeeDegrees))(0)
        If Not node Is Nothing Then
            For Each snode As XmlNode In node.ChildNodes
                Dim D As New EmployeeDegrees
                Dim subnode As XmlElement
                subnode = snode(GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.CountryCode))
                If Not subnode Is Nothing Then
                    D.CountryCode = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.DegreeCode))
                If Not subnode Is Nothing Then
                    D.DegreeCode = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDegrees, Int32)(Function(X) X.DegreeYear))
                If Not subnode Is Nothing Then
                    ' DegreeYear is also converted implicitly and must be numeric. GetXML always
                    ' writes it, so an unset year comes back as 0.
                    D.DegreeYear = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.Institute))
                If Not subnode Is Nothing Then
                    D.Institute = subnode.InnerText
                End If
                subnode = snode(GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.Specialty))
                If Not subnode Is Nothing Then
                    D.Specialty = subnode.InnerText
                End If
                ' Degrees are added in document order, which is the order GetXML walked the list.
                Me.EmployeeDegrees.Add(D)
            Next
        End If

        ' Each language wrapper holds only LanguageCode. A wrapper without that element still adds
        ' an EmployeeLanguages object with default values.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeLanguages))(Function(X) X.EmployeeLanguages))(0)
        If Not node Is Nothing Then
            For Each snode As XmlNode In node.ChildNodes
                Dim D As New EmployeeLanguages
                Dim subnode As XmlElement
                subnode = snode(GetPropertyName(Of EmployeeLanguages, String)(Function(X) X.LanguageCode))
                If Not subnode Is Nothing Then
                    D.LanguageCode = subnode.InnerText
                End If
                Me.EmployeeLanguages.Add(D)
            Next
        End If

        ' For previous jobs, StartDate and EndDate are required elements; the text fields are
        ' optional.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeePrevJobs))(Function(X) X.EmployeePrevJobs))(0)
        If Not node Is Nothing Then
            For Each snode As XmlNode In node.ChildNodes
                Dim D As New EmployeePrevJobs
                Dim subnode As XmlElement
                subnode = snode(GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.TerminationReason))
                If Not subnode Is Nothing Then
                    D.TerminationReason = subnode.InnerText
                End If
                ' Read without a Nothing check, so a wrapper with no StartDate element throws
                ' NullReferenceException. GetXML always writes this element.
                subnode = snode(GetPropertyName(Of EmployeePrevJobs, Nullable(Of Date))(Function(X) X.StartDate))
                If subnode.InnerText <> String.Empty Then
                    D.StartDate = Date.FromOADate(subnode.InnerText)
                Else
                    D.StartDate = Nothing
                End If
                subnode = snode(GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.Occupation))
                If Not subnode Is Nothing Then
                    D.Occupation = subnode.InnerText
                End If
                ' EndDate follows the same rule as StartDate: the element must be present, and an
                ' empty one reads back as Nothing.
                subnode = snode(GetPropertyName(Of EmployeePrevJobs, Nullable(Of Date))(Function(X) X.EndDate))
                If subnode.InnerText <> String.Empty Then
                    D.EndDate = Date.FromOADate(subnode.InnerText)
                Else
                    D.EndDate = Nothing
                End If
                subnode = snode(GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.Employer))
                If Not subnode Is Nothing Then
                    D.Employer = subnode.InnerText
                End If
                Me.EmployeePrevJobs.Add(D)
            Next
        End If

        ' CustomFields is not declared in this class. Like the other lists, it is found by tag
        ' name anywhere in the document.
        node = xmldoc.GetElementsByTagName(GetPropertyName(Of ChangePersonalInformationsRequest, List(Of CustomField))(Function(X) X.CustomFields))(0)
        ' If no CustomFields element is found, CustomFields is left as it is.
        If Not node Is Nothing Then
            ' The outer loop visits one child per category element written by GetXML.
            For Each subnode As XmlNode In node.ChildNodes
                For Each subnode2 As XmlNode In subnode.ChildNodes
                    ' Custom fields are two levels deep. Each category element carries Text and
                    ' ColCount attributes. Each of its children is one field, whose element name,
                    ' ID, Text and RequiredField attributes and inner text feed the constructor. A
                    ' missing attribute throws here, and RequiredField must convert to Boolean, as
                    ' True or False do.
                    Dim custom As New CustomField(subnode2.Attributes("ID").Value, subnode2.Name, subnode2.Attributes("Text").Value, subnode2.InnerText, CType(subnode2.Attributes("RequiredField").Value, Boolean), subnode.Attributes("Text").Value, CType(subnode.Attributes("ColCount").Value, Integer))
                    ' Fields are appended category by category, and in their written order within
                    ' each category, so the result follows GetXML's grouping rather than the
                    ' original list order.
                    Me.CustomFields.Add(custom)
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Writes the request under one root element named Request.RootElementName. Strings left as
    ''' Nothing become empty elements and read back as empty strings, not Nothing. Each nested
    ''' object and each list item is wrapped in a SubRequestElementName element, which FillDetails
    ''' depends on.
    ''' </summary>
    Public Overrides Function GetXML() As String
        Dim xmldoc As New XmlDocument
        Dim xmlnode As XmlNode
        ' Every element below goes under this one root. FillDetails never checks the root name,
        ' because it searches by tag name across the whole document.
        Dim rootNode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.RootElementName, "")
        ' Root-level text elements are written one after another. Only the position of names that
        ' also appear in nested blocks, NationalNumber, BirthDate and BirthPlace, matters to
        ' FillDetails.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.ChangeType), "")
        xmlnode.InnerText = Me.ChangeType
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Description), "")
        xmlnode.InnerText = Me.Description
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Photo), "")
        ' Both branches leave a Nothing Photo as an element with no text. The element itself is
        ' always written.
        If Me.Photo Is Nothing Then
            xmlnode.InnerText = Nothing
        Else
            xmlnode.InnerText = Me.Photo
        End If
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.ReligionCode), "")
        xmlnode.InnerText = Me.ReligionCode
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BloodTypeCode), "")
        xmlnode.InnerText = Me.BloodTypeCode
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.PostalCode), "")
        xmlnode.InnerText = Me.PostalCode
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.POBox), "")
        xmlnode.InnerText = Me.POBox
        rootNode.AppendChild(xmlnode)
        ' If this element were written after EmployeeDependants, FillDetails's whole-document
        ' lookup would return the first dependant's NationalNumber instead of this one.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.NationalNumber), "")
        xmlnode.InnerText = Me.NationalNumber
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.NationalityCode), "")
        xmlnode.InnerText = Me.NationalityCode
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.MobileNumber), "")
        xmlnode.InnerText = Me.MobileNumber
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.MaritalStateCode), "")
        xmlnode.InnerText = Me.MaritalStateCode
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.HomePhone), "")
        xmlnode.InnerText = Me.HomePhone
        rootNode.AppendChild(xmlnode)
        ' Names are written 4 down to 1, Alternate set first. FillDetails finds each by name, so
        ' this order can change without breaking reads.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName4Alternate), "")
        xmlnode.InnerText = Me.EmployeeName4Alternate
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName3Alternate), "")
        xmlnode.InnerText = Me.EmployeeName3Alternate
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName2Alternate), "")
        xmlnode.InnerText = Me.EmployeeName2Alternate
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName1Alternate), "")
        xmlnode.InnerText = Me.EmployeeName1Alternate
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName4), "")
        xmlnode.InnerText = Me.EmployeeName4
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName3), "")
        xmlnode.InnerText = Me.EmployeeName3
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName2), "")
        xmlnode.InnerText = Me.EmployeeName2
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.EmployeeName1), "")
        xmlnode.InnerText = Me.EmployeeName1
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Email), "")
        xmlnode.InnerText = Me.Email
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BusinessEmail), "")
        xmlnode.InnerText = Me.BusinessEmail
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.Address), "")
        xmlnode.InnerText = Me.Address
        rootNode.AppendChild(xmlnode)
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.AddressAlternate), "")
        xmlnode.InnerText = Me.AddressAlternate
        rootNode.AppendChild(xmlnode)
        ' Must stay before the EmployeeDependants block, because FillDetails takes the first
        ' BirthDate element anywhere in the document.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, Nullable(Of Date))(Function(X) X.BirthDate), "")
        If Me.BirthDate IsNot Nothing Then
            ' The date is written as its OLE Automation day count, turned into text with the
            ' current culture. An unset date becomes an empty element, which FillDetails maps back
            ' to Nothing.
            xmlnode.InnerText = Me.BirthDate.Value.ToOADate
        Else
            xmlnode.InnerText = String.Empty
        End If
        rootNode.AppendChild(xmlnode)
        ' Same rule as BirthDate: dependants also write BirthPlace, so this element must come
        ' before their block.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, String)(Function(X) X.BirthPlace), "")
        xmlnode.InnerText = Me.BirthPlace
        rootNode.AppendChild(xmlnode)
        ' In the serialized output this element holds exactly one child, the wrapper added below.
        ' FillDetails reaches that wrapper through ChildNodes(0) of the parsed text.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, OfficialDocuments)(Function(X) X.OfficialDocument), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        ' The wrapper is written even when OfficialDocument is Nothing, so FillDetails still finds
        ' ChildNodes(0). Only the wrapper's children are skipped in that case.
        Dim D As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
        xmlnode.AppendChild(D)
        ' When OfficialDocument is Nothing, the wrapper stays empty. FillDetails then builds a new
        ' OfficialDocuments with both dates set to Nothing.
        If Me.OfficialDocument IsNot Nothing Then
            ' The order of children here differs from the order FillDetails reads them. That works
            ' because the reader looks up each child by name.
            Dim subnode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of OfficialDocuments, String)(Function(X) X.DocumentTypeCode), "")
            subnode.InnerText = Me.OfficialDocument.DocumentTypeCode
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of OfficialDocuments, String)(Function(X) X.DocumentNumber), "")
            subnode.InnerText = Me.OfficialDocument.DocumentNumber
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of OfficialDocuments, Nullable(Of Date))(Function(X) X.ExpiryDate), "")
            If Me.OfficialDocument.ExpiryDate IsNot Nothing Then
                ' Example: a date at noon gives a day count ending in .5, written with the current
                ' culture's decimal separator, which FillDetails parses back under its own
                ' culture.
                subnode.InnerText = Me.OfficialDocument.ExpiryDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of OfficialDocuments, Nullable(Of Date))(Function(X) X.IssueDate), "")
            If Me.OfficialDocument.IssueDate IsNot Nothing Then
                subnode.InnerText = Me.OfficialDocument.IssueDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of OfficialDocuments, String)(Function(X) X.IssuePlace), "")
            subnode.InnerText = Me.OfficialDocument.IssuePlace
            D.AppendChild(subnode)
        End If
        ' Same layout as OfficialDocument: the element, one wrapper, then the fields when the
        ' object is not Nothing.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, DependantOfficialDocuments)(Function(X) X.DependantOfficialDocument), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        ' D is reused for the new wrapper. The OfficialDocument wrapper is already attached to its
        ' parent, so reassigning the variable leaves it where it is.
        D = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
        xmlnode.AppendChild(D)
        If Me.DependantOfficialDocument IsNot Nothing Then
            Dim subnode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.DocumentTypeCode), "")
            subnode.InnerText = Me.DependantOfficialDocument.DocumentTypeCode
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.DocumentNumber), "")
            subnode.InnerText = Me.DependantOfficialDocument.DocumentNumber
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, Integer)(Function(X) X.DependantNumber), "")
            ' The Int32 becomes text by implicit conversion, so 3 is written as "3" and
            ' FillDetails converts it back. An unset number is written as 0 and reads back as 0.
            subnode.InnerText = Me.DependantOfficialDocument.DependantNumber
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, Nullable(Of Date))(Function(X) X.ExpiryDate), "")
            If Me.DependantOfficialDocument.ExpiryDate IsNot Nothing Then
                subnode.InnerText = Me.DependantOfficialDocument.ExpiryDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, Nullable(Of Date))(Function(X) X.IssueDate), "")
            If Me.DependantOfficialDocument.IssueDate IsNot Nothing Then
                subnode.InnerText = Me.DependantOfficialDocument.IssueDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of DependantOfficialDocuments, String)(Function(X) X.IssuePlace), "")
            subnode.InnerText = Me.DependantOfficialDocument.IssuePlace
            D.AppendChild(subnode)
        End If
        ' The dependants' block comes after the root NationalNumber, BirthDate and BirthPlace
        ' elements. FillDetails's whole-document lookups depend on that order.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeDependants))(Function(X) X.EmployeeDependants), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        ' An empty list still writes the EmployeeDependants element, with no children. FillDetails
        ' then adds nothing.
        For Each D2 As EmployeeDependants In Me.EmployeeDependants
            ' Each dependant gets its own new wrapper, attached before its fields are added.
            ' FillDetails makes one list entry per wrapper.
            Dim subnode2 As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            xmlnode.AppendChild(subnode2)
            Dim subnode As XmlNode
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantTypeCode), "")
            subnode.InnerText = D2.DependantTypeCode
            subnode2.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantName), "")
            subnode.InnerText = D2.DependantName
            subnode2.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.DependantNameAlternate), "")
            subnode.InnerText = D2.DependantNameAlternate
            subnode2.AppendChild(subnode)
            ' Always written, empty when unset. This is why FillDetails can read it without a
            ' Nothing check.
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, Nullable(Of Date))(Function(X) X.BirthDate), "")
            If D2.BirthDate IsNot Nothing Then
                subnode.InnerText = D2.BirthDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            subnode2.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.BirthPlace), "")
            subnode.InnerText = D2.BirthPlace
            subnode2.AppendChild(subnode)
            ' InformDate follows the same rule as BirthDate, so every dependant wrapper carries
            ' both date elements.
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, Nullable(Of Date))(Function(X) X.InformDate), "")
            If D2.InformDate IsNot Nothing Then
                subnode.InnerText = D2.InformDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            subnode2.AppendChild(subnode)
            ' Written inside the wrapper, after the root NationalNumber, so FillDetails's
            ' whole-document lookup for the root value still finds the root one first.
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.NationalNumber), "")
            subnode.InnerText = D2.NationalNumber
            subnode2.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDependants, String)(Function(X) X.SchoolTypeCode), "")
            subnode.InnerText = D2.SchoolTypeCode
            subnode2.AppendChild(subnode)
        Next

        ' One wrapper per degree. An empty list still writes the EmployeeDegrees element, with no
        ' children.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeDegrees))(Function(X) X.EmployeeDegrees), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        For Each D2 As EmployeeDegrees In Me.EmployeeDegrees
            Dim D3 As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            xmlnode.AppendChild(D3)
            Dim subnode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.CountryCode), "")
            subnode.InnerText = D2.CountryCode
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.DegreeCode), "")
            subnode.InnerText = D2.DegreeCode
            D3.AppendChild(subnode)
            ' DegreeYear is written from the Int32, so a degree with no year set writes 0 and
            ' reads back as 0.
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDegrees, Int32)(Function(X) X.DegreeYear), "")
            subnode.InnerText = D2.DegreeYear
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.Institute), "")
            subnode.InnerText = D2.Institute
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeDegrees, String)(Function(X) X.Specialty), "")
            subnode.InnerText = D2.Specialty
            D3.AppendChild(subnode)
        Next

        ' Only LanguageCode is written for each language, so no other data on EmployeeLanguages is
        ' part of the request XML.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeeLanguages))(Function(X) X.EmployeeLanguages), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        For Each D2 As EmployeeLanguages In Me.EmployeeLanguages
            Dim D3 As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            xmlnode.AppendChild(D3)
            Dim subnode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeeLanguages, String)(Function(X) X.LanguageCode), "")
            subnode.InnerText = D2.LanguageCode
            D3.AppendChild(subnode)
        Next

        ' Both date elements are written for every job, empty when Nothing, which meets
        ' FillDetails's need for them to be present.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, List(Of EmployeePrevJobs))(Function(X) X.EmployeePrevJobs), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        For Each D2 As EmployeePrevJobs In Me.EmployeePrevJobs
            Dim D3 As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, Request.SubRequestElementName, "")
            xmlnode.AppendChild(D3)
            Dim subnode As XmlNode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.Employer), "")
            subnode.InnerText = D2.Employer
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeePrevJobs, Nullable(Of Date))(Function(X) X.EndDate), "")
            If D2.EndDate IsNot Nothing Then
                subnode.InnerText = D2.EndDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.Occupation), "")
            subnode.InnerText = D2.Occupation
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeePrevJobs, Nullable(Of Date))(Function(X) X.StartDate), "")
            If D2.StartDate IsNot Nothing Then
                subnode.InnerText = D2.StartDate.Value.ToOADate
            Else
                subnode.InnerText = String.Empty
            End If
            D3.AppendChild(subnode)
            subnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of EmployeePrevJobs, String)(Function(X) X.TerminationReason), "")
            subnode.InnerText = D2.TerminationReason
            D3.AppendChild(subnode)
        Next

        ' Written last among the blocks. Its children are category elements, not
        ' SubRequestElementName wrappers, and FillDetails reads them two levels deep.
        xmlnode = xmldoc.CreateNode(XmlNodeType.Element, GetPropertyName(Of ChangePersonalInformationsRequest, List(Of CustomField))(Function(X) X.CustomFields), "")
        xmlnode.InnerText = ""
        rootNode.AppendChild(xmlnode)
        ' Fields are grouped by each pair of category name and column count. Groups come out in
        ' order of first appearance, and fields keep their order inside a group. Interleaved input
        ' does not survive a round trip: A(X), B(Y), C(X) is written as X[A, C], Y[B] and reads
        ' back as A, C, B. Two fields with the same category name but different column counts
        ' produce two category elements of that name.
        Dim qq = From cf In Me.CustomFields Group By cf.CategoryName, cf.CategoryColCount Into Group Select CategoryName, CustomFields = Group, CategoryColCount
        ' Each group becomes one category element holding its fields in their original relative
        ' order.
        For Each grp In qq
            ' FillDetails reads the Text and ColCount attributes of each category element, so the
            ' element CreateCategory returns must carry attributes with those names.
            Dim categoryNode As XmlNode = CreateCategory(xmldoc, grp.CategoryName, grp.CategoryColCount)
            For Each field In grp.CustomFields
                ' FillDetails reads the ID, Text and RequiredField attributes and the element name
                ' of each item, and takes the inner text as the value. CreateItem's output must
                ' therefore supply all three attributes.
                Dim D2 As XmlNode = CreateItem(xmldoc, field.ControlID, field.ControlType, field.FieldName, field.FieldValue, field.RequiredField)
                categoryNode.AppendChild(D2)
            Next
            ' The category is attached after its items are added. Group By only makes groups that
            ' contain at least one field, so no empty category element is written.
            xmlnode.AppendChild(categoryNode)
        Next

        ' The root is attached last, once all of its children are built, and it is the document's
        ' only root.
        xmldoc.AppendChild(rootNode)
        ' InnerXml holds only the root element, with no XML declaration, because none was added.
        GetXML = xmldoc.InnerXml
    End Function

    ''' <summary>
    ''' Always 11, whatever the instance holds. Nothing in this class reads it.
    ''' </summary>
    Public Overrides ReadOnly Property RequestTypeID As Int32
        Get
            Return 11
        End Get
    End Property
#End Region

End Class

End Namespace
