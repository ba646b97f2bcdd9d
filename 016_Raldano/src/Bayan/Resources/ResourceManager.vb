' Resolves localized strings and embedded XML data for the rest of the program from resources
' compiled into the assembly. GetResourceManagerObject maps a ResourceType value to a
' case-insensitive .NET ResourceManager. GetResourceValue, GetResourceItem and
' GetKeyValuePairsList then query that manager for a single string or for a whole culture's
' key/value set. GetXmlFileTextReader maps an XmlType value to a reader over an embedded XML
' string; GetXMLRecords parses it into a flat element sequence, which the GetXMLAttribute
' overloads search for one value by a key attribute. The only instance state is UiCulture, which
' the instance methods use to choose the culture, falling back to the thread's current UI culture
' when it is empty.
Namespace Bayan.Resources
''' <summary>
''' All lookups are also available as shared methods; an instance is only needed to apply a fixed
''' UiCulture to every call made through GetResourceItem or GetKeyValuePairsList.
''' </summary>
Public Class ResourceManager

    ''' <summary>
    ''' Culture name handed to CultureInfo, such as "en-US". Nothing or an empty string means the
    ''' calling thread's current UI culture is used. An unknown name is not rejected here; it throws
    ''' CultureNotFoundException only when a lookup builds the CultureInfo from it.
    ''' </summary>
    Public Property UiCulture As String

    ''' <summary>
    ''' Leaves UiCulture as Nothing, so every instance lookup follows whatever UI culture the
    ''' calling thread has at the time of the call.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fixes the culture for this instance only; the name is stored as given and validated later,
    ''' on the first lookup that constructs a CultureInfo from it.
    ''' </summary>
    Public Sub New(ByVal UiCulture As String)
        Me.UiCulture = UiCulture
    End Sub

    ''' <summary>
    ''' Returns the manager for one resource table. The managers reached through My.Resources are
    ''' shared objects, so setting IgnoreCase on them here changes key matching for every other user
    ''' of the same manager, and the flag is set again to True on each call. Any ResourceType not
    ''' handled below falls through to Nothing, and a caller that immediately calls GetString or
    ''' GetResourceSet on the result then raises NullReferenceException.
    ''' </summary>
    Public Shared Function GetResourceManagerObject(ByVal pmResourceType As ResourceType) As Global.System.Resources.ResourceManager
        Select Case pmResourceType
            Case ResourceType.Lexicon
                ' From here on keys match regardless of case, e.g. "employee" and "EMPLOYEE" find
                ' the same entry in the table.
                My.Resources.Lexicon.ResourceManager.IgnoreCase = True
                Return My.Resources.Lexicon.ResourceManager
            Case ResourceType.Exceptions
                My.Resources.Exceptions.ResourceManager.IgnoreCase = True
                Return My.Resources.Exceptions.ResourceManager
            Case ResourceType.SystemLanguages
                My.Resources.SystemLanguages.ResourceManager.IgnoreCase = True
                Return My.Resources.SystemLanguages.ResourceManager

            Case ResourceType.ClusterFlagGroups
                My.Resources.ClusterFlagGroups.ResourceManager.IgnoreCase = True
                Return My.Resources.ClusterFlagGroups.ResourceManager
            Case ResourceType.ClusterFlags
                My.Resources.ClusterFlags.ResourceManager.IgnoreCase = True
                Return My.Resources.ClusterFlags.ResourceManager
            Case ResourceType.PropertyFlagGroups
                My.Resources.PropertyFlagGroups.ResourceManager.IgnoreCase = True
                Return My.Resources.PropertyFlagGroups.ResourceManager
            Case ResourceType.PropertyFlags
                My.Resources.PropertyFlags.ResourceManager.IgnoreCase = True
                Return My.Resources.PropertyFlags.ResourceManager

            Case ResourceType.Messages
                My.Resources.Messages.ResourceManager.IgnoreCase = True
                Return My.Resources.Messages.ResourceManager
            Case ResourceType.EntityTypes
                My.Resources.EntityTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.EntityTypes.ResourceManager
            Case ResourceType.Menus
                My.Resources.Menus.ResourceManager.IgnoreCase = True
                Return My.Resources.Menus.ResourceManager
            Case ResourceType.OffDays
                My.Resources.OffDays.ResourceManager.IgnoreCase = True
                Return My.Resources.OffDays.ResourceManager
            Case ResourceType.AttendenceSheetViews
                My.Resources.AttendenceSheetViews.ResourceManager.IgnoreCase = True
                Return My.Resources.AttendenceSheetViews.ResourceManager
            Case ResourceType.EmployeeStates
                My.Resources.EmployeeStates.ResourceManager.IgnoreCase = True
                Return My.Resources.EmployeeStates.ResourceManager
            Case ResourceType.GroupBy
                My.Resources.GroupBy.ResourceManager.IgnoreCase = True
                Return My.Resources.GroupBy.ResourceManager
            Case ResourceType.SortBy
                My.Resources.SortBy.ResourceManager.IgnoreCase = True
                Return My.Resources.SortBy.ResourceManager
            Case ResourceType.OvertimeTypes
                My.Resources.OvertimeTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.OvertimeTypes.ResourceManager
            Case ResourceType.MonthNames
                My.Resources.MonthNames.ResourceManager.IgnoreCase = True
                Return My.Resources.MonthNames.ResourceManager
            Case ResourceType.ReportHeaderPositions
                My.Resources.ReportHeaderPositions.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportHeaderPositions.ResourceManager
            Case ResourceType.AgeGroups
                My.Resources.AgeGroups.ResourceManager.IgnoreCase = True
                Return My.Resources.AgeGroups.ResourceManager
            Case ResourceType.Flags
                My.Resources.Flags.ResourceManager.IgnoreCase = True
                Return My.Resources.Flags.ResourceManager
            Case ResourceType.Currencies
                My.Resources.Currencies.ResourceManager.IgnoreCase = True
                Return My.Resources.Currencies.ResourceManager
            Case ResourceType.Countries
                My.Resources.Countries.ResourceManager.IgnoreCase = True
                Return My.Resources.Countries.ResourceManager
            Case ResourceType.Nationalities
                My.Resources.Nationalities.ResourceManager.IgnoreCase = True
                Return My.Resources.Nationalities.ResourceManager
            Case ResourceType.TKShiftModes
                My.Resources.TKShiftModes.ResourceManager.IgnoreCase = True
                Return My.Resources.TKShiftModes.ResourceManager
            Case ResourceType.BayanSystems
                My.Resources.BayanSystems.ResourceManager.IgnoreCase = True
                Return My.Resources.BayanSystems.ResourceManager
            Case ResourceType.BOVouchTypes
                My.Resources.BOVouchTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.BOVouchTypes.ResourceManager
            Case ResourceType.DependantRelations
                My.Resources.DependantRelations.ResourceManager.IgnoreCase = True
                Return My.Resources.DependantRelations.ResourceManager
            Case ResourceType.Genders
                My.Resources.Genders.ResourceManager.IgnoreCase = True
                Return My.Resources.Genders.ResourceManager
            Case ResourceType.DependantTypes
                My.Resources.DependantTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.DependantTypes.ResourceManager
            Case ResourceType.Designations
                My.Resources.Designations.ResourceManager.IgnoreCase = True
                Return My.Resources.Designations.ResourceManager
            Case ResourceType.DiscrepancyTypes
                My.Resources.DiscrepancyTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.DiscrepancyTypes.ResourceManager
            Case ResourceType.Domains
                My.Resources.Domains.ResourceManager.IgnoreCase = True
                Return My.Resources.Domains.ResourceManager
            Case ResourceType.ExternalInterfaceTypes
                My.Resources.ExternalInterfaceTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.ExternalInterfaceTypes.ResourceManager
            Case ResourceType.IncomeTaxExemptionTypes
                My.Resources.IncomeTaxExemptionTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.IncomeTaxExemptionTypes.ResourceManager
            Case ResourceType.MonthDaysModes
                My.Resources.MonthDaysModes.ResourceManager.IgnoreCase = True
                Return My.Resources.MonthDaysModes.ResourceManager
            Case ResourceType.PayrollCalculationModes
                My.Resources.PayrollCalculationModes.ResourceManager.IgnoreCase = True
                Return My.Resources.PayrollCalculationModes.ResourceManager
            Case ResourceType.MaritalStatesM
                My.Resources.MaritalStatesM.ResourceManager.IgnoreCase = True
                Return My.Resources.MaritalStatesM.ResourceManager
            Case ResourceType.MaritalStatesF
                My.Resources.MaritalStatesF.ResourceManager.IgnoreCase = True
                Return My.Resources.MaritalStatesF.ResourceManager
            Case ResourceType.InputMasks
                My.Resources.InputMasks.ResourceManager.IgnoreCase = True
                Return My.Resources.InputMasks.ResourceManager
            Case ResourceType.MovementTypes
                My.Resources.MovementTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.MovementTypes.ResourceManager
            Case ResourceType.OvertimeCompensationMethods
                My.Resources.OvertimeCompensationMethods.ResourceManager.IgnoreCase = True
                Return My.Resources.OvertimeCompensationMethods.ResourceManager
            Case ResourceType.PaymentDurations
                My.Resources.PaymentDurations.ResourceManager.IgnoreCase = True
                Return My.Resources.PaymentDurations.ResourceManager
            Case ResourceType.SignificantAllowances
                My.Resources.SignificantAllowances.ResourceManager.IgnoreCase = True
                Return My.Resources.SignificantAllowances.ResourceManager
            Case ResourceType.SignificantDeductions
                My.Resources.SignificantDeductions.ResourceManager.IgnoreCase = True
                Return My.Resources.SignificantDeductions.ResourceManager
            Case ResourceType.AdminUnitLevels
                My.Resources.AdminUnitLevels.ResourceManager.IgnoreCase = True
                Return My.Resources.AdminUnitLevels.ResourceManager
            Case ResourceType.SystemCollectionTypes
                My.Resources.SystemCollectionTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.SystemCollectionTypes.ResourceManager
            Case ResourceType.TKErrors
                My.Resources.TKErrors.ResourceManager.IgnoreCase = True
                Return My.Resources.TKErrors.ResourceManager
            Case ResourceType.TKDeviceTypes
                My.Resources.TKDeviceTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.TKDeviceTypes.ResourceManager
            Case ResourceType.TKDirections
                My.Resources.TKDirections.ResourceManager.IgnoreCase = True
                Return My.Resources.TKDirections.ResourceManager
            Case ResourceType.TKTransTypes
                My.Resources.TKTransTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.TKTransTypes.ResourceManager
            Case ResourceType.VacationCostModes
                My.Resources.VacationCostModes.ResourceManager.IgnoreCase = True
                Return My.Resources.VacationCostModes.ResourceManager
            Case ResourceType.WFRequestActors
                My.Resources.WFRequestActors.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestActors.ResourceManager
            Case ResourceType.WFRequestEventTypes
                My.Resources.WFRequestEventTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestEventTypes.ResourceManager
            Case ResourceType.WFRequestStates
                My.Resources.WFRequestStates.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestStates.ResourceManager
            Case ResourceType.WFRequestTypes
                My.Resources.WFRequestTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestTypes.ResourceManager
            Case ResourceType.WFRequestCategories
                My.Resources.WFRequestCategories.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestCategories.ResourceManager
            Case ResourceType.LogTables
                My.Resources.LogTables.ResourceManager.IgnoreCase = True
                Return My.Resources.LogTables.ResourceManager
            Case ResourceType.LogFields
                My.Resources.LogFields.ResourceManager.IgnoreCase = True
                Return My.Resources.LogFields.ResourceManager
            Case ResourceType.InterfaceLineTypes
                My.Resources.InterfaceLineTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.InterfaceLineTypes.ResourceManager
            Case ResourceType.AuditLogActionTypes
                My.Resources.AuditLogActionTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.AuditLogActionTypes.ResourceManager
            Case ResourceType.EventCategories
                My.Resources.EventCategories.ResourceManager.IgnoreCase = True
                Return My.Resources.EventCategories.ResourceManager
            Case ResourceType.PayrollLogStates
                My.Resources.PayrollLogStates.ResourceManager.IgnoreCase = True
                Return My.Resources.PayrollLogStates.ResourceManager
            Case ResourceType.WFRequestTypeImpacts
                My.Resources.WFRequestTypeImpacts.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestTypeImpacts.ResourceManager
            Case ResourceType.WFRequestTypeClosingAgents
                My.Resources.WFRequestTypeClosingAgents.ResourceManager.IgnoreCase = True
                Return My.Resources.WFRequestTypeClosingAgents.ResourceManager
            Case ResourceType.TCodeSources
                My.Resources.TCodeSources.ResourceManager.IgnoreCase = True
                Return My.Resources.TCodeSources.ResourceManager
            Case ResourceType.VacationViewOptions
                My.Resources.VacationViewOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.VacationViewOptions.ResourceManager
            Case ResourceType.VacationsOptions
                My.Resources.VacationsOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.VacationsOptions.ResourceManager
            Case ResourceType.ReportOptions
                My.Resources.ReportOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportOptions.ResourceManager
            Case ResourceType.MultiSelectionArrays
                My.Resources.MultiSelectionArrays.ResourceManager.IgnoreCase = True
                Return My.Resources.MultiSelectionArrays.ResourceManager
            Case ResourceType.PrintOptions
                My.Resources.PrintOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.PrintOptions.ResourceManager
            Case ResourceType.Options
                My.Resources.Options.ResourceManager.IgnoreCase = True
                Return My.Resources.Options.ResourceManager
            Case ResourceType.GroupByOptions
                My.Resources.GroupByOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.GroupByOptions.ResourceManager
            Case ResourceType.GroupBySortingOptions
                My.Resources.GroupBySortingOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.GroupBySortingOptions.ResourceManager
            Case ResourceType.ReportSortingOptions
                My.Resources.ReportSortingOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportSortingOptions.ResourceManager
            Case ResourceType.EmployeeStatuses
                My.Resources.EmployeeStatuses.ResourceManager.IgnoreCase = True
                Return My.Resources.EmployeeStatuses.ResourceManager
            Case ResourceType.SalaryOptions
                My.Resources.SalaryOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.SalaryOptions.ResourceManager
            Case ResourceType.ReportTypes
                My.Resources.ReportTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportTypes.ResourceManager
            Case ResourceType.BankTransferTypes
                My.Resources.BankTransferTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.BankTransferTypes.ResourceManager
            Case ResourceType.AllowanceTypes
                My.Resources.AllowanceTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.AllowanceTypes.ResourceManager
            Case ResourceType.OvertimeOptions
                My.Resources.OvertimeOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.OvertimeOptions.ResourceManager
            Case ResourceType.TicketOptions
                My.Resources.TicketOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.TicketOptions.ResourceManager
            Case ResourceType.States
                My.Resources.States.ResourceManager.IgnoreCase = True
                Return My.Resources.States.ResourceManager
            Case ResourceType.CellOptions
                My.Resources.CellOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.CellOptions.ResourceManager
            Case ResourceType.AttendanceSheetModes
                My.Resources.AttendanceSheetModes.ResourceManager.IgnoreCase = True
                Return My.Resources.AttendanceSheetModes.ResourceManager
            Case ResourceType.ReportMode
                My.Resources.ReportMode.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportMode.ResourceManager
            Case ResourceType.DateMode
                ' The enum member DateMode is served by the table named DateModeEnum, so here the
                ' enum name and the resource name differ, unlike the other cases; renaming either
                ' side must keep this pairing.
                My.Resources.DateModeEnum.ResourceManager.IgnoreCase = True
                Return My.Resources.DateModeEnum.ResourceManager
            Case ResourceType.ReportViewOptions
                My.Resources.ReportViewOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.ReportViewOptions.ResourceManager
            Case ResourceType.SignatureOptions
                My.Resources.SignatureOptions.ResourceManager.IgnoreCase = True
                Return My.Resources.SignatureOptions.ResourceManager
            Case ResourceType.HumanResourcesStatisticsRowTypes
                My.Resources.HumanResourcesStatisticsRowTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.HumanResourcesStatisticsRowTypes.ResourceManager

            Case ResourceType.HumanResourcesStatisticsGroupTypes
                My.Resources.HumanResourcesStatisticsGroupTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.HumanResourcesStatisticsGroupTypes.ResourceManager

            Case ResourceType.HumanResourcesStatisticsSubGroupTypes
                My.Resources.HumanResourcesStatisticsSubGroupTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.HumanResourcesStatisticsSubGroupTypes.ResourceManager
            Case ResourceType.PersonnelActionFormTypes
                My.Resources.PersonnelActionFormTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.PersonnelActionFormTypes.ResourceManager
            Case ResourceType.NotificationMethods
                My.Resources.NotificationMethods.ResourceManager.IgnoreCase = True
                Return My.Resources.NotificationMethods.ResourceManager
            Case ResourceType.TextEncodingTypes
                My.Resources.TextEncodingTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.TextEncodingTypes.ResourceManager
            Case ResourceType.ServiceYearsTypes
                My.Resources.ServiceYearsTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.ServiceYearsTypes.ResourceManager
            Case ResourceType.CalendarTypes
                My.Resources.CalendarTypes.ResourceManager.IgnoreCase = True
                Return My.Resources.CalendarTypes.ResourceManager
            Case ResourceType.NotificationStates
                My.Resources.NotificationStates.ResourceManager.IgnoreCase = True
                Return My.Resources.NotificationStates.ResourceManager
            Case ResourceType.TimekeepingInterfaces
                My.Resources.TimekeepingInterfaces.ResourceManager.IgnoreCase = True
                Return My.Resources.TimekeepingInterfaces.ResourceManager
            ' These two types are not read through My.Resources. Instead the manager is built from
            ' the fixed namespace prefix in the string plus the enum member's own name, so
            ' ResourceType.CommonText looks for a resource base name ending in ".CommonText".
            ' Renaming the enum member or the embedded .resources file therefore breaks the
            ' lookup, surfacing as MissingManifestResourceException at the first GetString. A new
            ' manager is created on every call, so nothing is cached between calls.
            Case ResourceType.HumanResourcesStatistics, ResourceType.CommonText
                Dim Manager As New Global.System.Resources.ResourceManager("Raldano.Bayan.Resources." & pmResourceType.ToString(), GetType(ResourceManager).Assembly)
                ' Set here as well so that these two tables ignore key case just like the shared
                ' managers above.
                Manager.IgnoreCase = True
                Return Manager

        End Select
        ' Reached for any ResourceType without a case above; callers receive Nothing rather than
        ' an exception at this point.
        Return Nothing
    End Function

    ''' <summary>
    ''' Instance form of GetResourceValue that passes this object's UiCulture, so an empty UiCulture
    ''' falls back to the thread's current UI culture.
    ''' </summary>
    Public Function GetResourceItem(ByVal pmResourceType As ResourceType, ByVal pmResourceKey As String) As String
        Return GetResourceValue(pmResourceType, pmResourceKey, UiCulture)
    End Function

    ''' <summary>
    ''' Gets resource value for a given key
    ''' </summary>
    ''' <param name="pmResourceKey">resource key</param>
    ''' <param name="pmResourceType">resource type</param>
    ''' <returns>resource value for a given key</returns>
    Public Shared Function GetResourceValue(ByVal pmResourceType As ResourceType, ByVal pmResourceKey As String, Optional ByVal pmUiCulture As String = Nothing) As String
        ' A Nothing, empty or whitespace-only key is returned unchanged instead of being looked up
        ' (for example "  " comes back as "  "), so blank labels pass straight through without
        ' touching any resource table.
        If String.IsNullOrWhiteSpace(pmResourceKey) Then Return pmResourceKey

        ' A non-empty culture name is turned into a new CultureInfo on every call, and an unknown
        ' name throws CultureNotFoundException here. When the key is missing for that culture,
        ' ResourceManager falls back through the parent cultures to the neutral resources, and
        ' returns Nothing if none of them has it.
        If Not String.IsNullOrEmpty(pmUiCulture) Then
            Return GetResourceManagerObject(pmResourceType).GetString(pmResourceKey, New Globalization.CultureInfo(pmUiCulture))
        Else
            ' Without a culture argument GetString uses the thread's CurrentUICulture, which is
            ' how GetResourceItem behaves for an instance whose UiCulture is empty.
            Return GetResourceManagerObject(pmResourceType).GetString(pmResourceKey)

        End If
    End Function

    ''' <summary>
    ''' Wraps one embedded XML string in a new StringReader on every call, and the caller owns the
    ''' reader. Any XmlType without a case below returns Nothing.
    ''' </summary>
    Public Shared Function GetXmlFileTextReader(ByVal pmXmlType As XmlType) As System.IO.TextReader
        Dim lcStringReader As System.IO.TextReader = Nothing
        Select Case pmXmlType
            Case XmlType.DefaultPageMenu
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.defaultpagemenu)
            Case XmlType.HomePageMenu
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.homepagemenu)
            Case XmlType.UserFlags
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.userflags)
            Case XmlType.ClusterFlagGroupsData
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.ClusterFlagGroupsData)
            Case XmlType.PropertyFlagGroupsData
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.PropertyFlagGroupsData)
            Case XmlType.ClusterFlagsData
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.ClusterFlagsData)
            Case XmlType.PropertyFlagsData
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.PropertyFlagsData)
            Case XmlType.LogTablesData
                lcStringReader = New System.IO.StringReader(My.Resources.Resources.LogTablesData)

        End Select
        Return lcStringReader
    End Function


    ''' <summary>
    ''' Lists every key/value pair of one resource table for the chosen culture, converting each key
    ''' from text to T. T must be reachable from String by Convert.ChangeType: with T = Integer a
    ''' key "3" becomes 3, while a non-numeric key such as "Active" throws FormatException and
    ''' aborts the whole list.
    ''' </summary>
    Public Function GetKeyValuePairsList(Of T)(ByVal pmResorceType As ResourceType) As List(Of KeyValuePair(Of T, String))

        Dim lcCulture As Globalization.CultureInfo
        ' Same culture rule as GetResourceItem: an empty UiCulture means the thread's current UI
        ' culture, otherwise the stored name is parsed and may throw for an unknown culture.
        If String.IsNullOrEmpty(UiCulture) Then
            lcCulture = Globalization.CultureInfo.CurrentUICulture
        Else
            lcCulture = New Globalization.CultureInfo(UiCulture)
        End If


        Dim lcMasterResourceManager = GetResourceManagerObject(pmResorceType)
        ' createIfNotExists = True loads the set if it is not cached yet, and tryParents = True
        ' falls back to a parent or neutral culture when this culture has no resources of its own.
        ' Only the single set that is found is enumerated, so keys missing from a culture-specific
        ' set are not filled in from its parent, unlike GetString. IgnoreCase has no effect here;
        ' keys come back exactly as stored.
        Dim lcResourceManager = lcMasterResourceManager.GetResourceSet(lcCulture, True, True)
        Dim lcKeyValuePairsList As New List(Of KeyValuePair(Of T, String))

        Dim factory As IDictionaryEnumerator
        ' No sorting is applied, so the list follows whatever order the resource set's enumerator
        ' yields; callers that need a fixed order must sort the result themselves.
        factory = lcResourceManager.GetEnumerator()

        ' For an empty set MoveNext returns False at once, and the method returns an empty list,
        ' never Nothing.
        While factory.MoveNext()
            ' obj is typed Object, so Key and Value below are resolved by late binding at run
            ' time; the file must therefore compile with Option Strict Off.
            Dim obj As Object = factory.Current()

            ' The key is converted to T, and the value becomes the String half of the pair, so
            ' every entry in the table is expected to be a string resource.
            lcKeyValuePairsList.Add(New KeyValuePair(Of T, String)(
                                           CType(Convert.ChangeType(obj.Key.ToString(), GetType(T)), T),
                                           obj.Value))
        End While
        Return lcKeyValuePairsList
    End Function


    ''' <summary>
    ''' Parses the embedded XML for the given type and returns all descendant elements of its root
    ''' as one flat sequence in document order; the root element itself is not included. The string
    ''' is read and parsed again on every call, so a caller making many lookups should keep the
    ''' returned sequence and pass it to the five-argument GetXMLAttribute.
    ''' </summary>
    Public Shared Function GetXMLRecords(ByVal pmXMLType As XmlType) As IEnumerable(Of Xml.Linq.XElement)
        Dim lcXDocument As Xml.Linq.XElement = Nothing

        ' Each case loads the same XmlType it was given. An XmlType without a case leaves
        ' lcXDocument as Nothing, and the Descendants call below then throws
        ' NullReferenceException.
        Select Case pmXMLType
            Case XmlType.ClusterFlagGroupsData
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.ClusterFlagGroupsData))
            Case XmlType.PropertyFlagGroupsData
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.PropertyFlagGroupsData))
            Case XmlType.ClusterFlagsData
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.ClusterFlagsData))
            Case XmlType.PropertyFlagsData
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.PropertyFlagsData))
            Case XmlType.DefaultPageMenu
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.DefaultPageMenu))
            Case XmlType.HomePageMenu
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.HomePageMenu))
            Case XmlType.UserFlags
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.UserFlags))
            Case XmlType.LogTablesData
                lcXDocument = Xml.Linq.XElement.Load(GetXmlFileTextReader(XmlType.LogTablesData))
        End Select
        ' The Select is an identity projection over a lazily evaluated Descendants sequence, so
        ' each enumeration walks the already-loaded tree again but never re-parses the XML.
        Dim lcRecords = lcXDocument.Descendants().Select(Function(x) x)
        Return lcRecords

    End Function


    ''' <summary>
    ''' Returns the corresponding attribute for the key attribute name and the key value
    ''' </summary>
    ''' <param name="pmXMLType">XML type</param>
    ''' <param name="pmAttributeName">name of the attribute to be returned</param>
    ''' <param name="pmKeyAttributeName">name of the key attribute</param>
    ''' <param name="pmKey">attribute value</param>
    ''' <returns>value of the specified attribute name</returns>
    Public Shared Function GetXMLAttribute(ByVal pmXMLType As XmlType, ByVal pmAttributeName As String, ByVal pmKeyAttributeName As String, ByVal pmKey As String) As Object
        Dim lcAttribute As Object = Nothing
        ' Convenience overload: it parses the whole document on every call before delegating,
        ' which is fine for a single lookup but costly inside a loop.
        Dim lcRecords = GetXMLRecords(pmXMLType)
        lcAttribute = GetXMLAttribute(pmXMLType, lcRecords, pmAttributeName, pmKeyAttributeName, pmKey)
        Return lcAttribute
    End Function


    ''' <summary>
    ''' Finds one value among the given elements by matching the pmKeyAttributeName attribute to
    ''' pmKey. For DefaultPageMenu and UserFlags, some attribute names are special and read the
    ''' document structure (element names, ancestors, parent) instead of an attribute. Every branch
    ''' ends in SingleOrDefault, so no match gives Nothing and more than one matching element throws
    ''' InvalidOperationException. Keys must therefore be unique across the whole element list, not
    ''' only among siblings.
    ''' </summary>
    Public Shared Function GetXMLAttribute(ByVal pmXMLType As XmlType, ByVal pmXElementList As IEnumerable(Of Xml.Linq.XElement), ByVal pmAttributeName As String, ByVal pmKeyAttributeName As String, ByVal pmKey As String) As Object
        Dim lcAttribute As Object = Nothing
        Select Case pmXMLType
            Case XmlType.DefaultPageMenu
                Select Case pmAttributeName
                    ' Returns the local name of the matched element's top-level ancestor just
                    ' below the root. Ancestors are listed nearest first, so index Count - 2 is
                    ' the one under the root. For <Root><A><B><Item/></B></A></Root>, the item's
                    ' ancestors are B, A and Root (Count 3), and index 1 gives "A". An element
                    ' directly under the root has only one ancestor, is filtered out, and yields
                    ' Nothing.
                    Case "ModuleName"
                        lcAttribute = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey AndAlso
                                                   x.Ancestors().Count > 1).
                        Select(Function(x) x.Ancestors().ToList()(x.Ancestors().Count - 2).Name.LocalName).
                        SingleOrDefault()
                    ' The menu level is the matched element's own tag name, so the level comes
                    ' from which element holds the entry rather than from an attribute.
                    Case "MenuLevel"
                        lcAttribute = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey).
                        Select(Function(x) x.Name.LocalName).
                        SingleOrDefault()


                    ' Takes the matched element's parent. Elements from GetXMLRecords are all
                    ' below the root and so always have a parent; the Parent check only matters
                    ' for element lists built elsewhere.
                    Case "ParentMenuIndex"
                        Dim lcParentMenuElement = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey AndAlso
                                                   x.Parent IsNot Nothing).
                        Select(Function(x) x.Parent).
                        ToList().
                        SingleOrDefault()

                        ' A parent named "Menus" means the entry has no parent menu, and the
                        ' result stays Nothing. Otherwise the parent's Index attribute is returned
                        ' as text, e.g. a parent <X Index="4"> yields "4", or Nothing if the
                        ' parent has no Index.
                        If lcParentMenuElement IsNot Nothing AndAlso lcParentMenuElement.Name.LocalName <> "Menus" Then
                            lcAttribute = lcParentMenuElement.Attributes().Where(Function(x) x.Name = "Index").
                            Select(Function(x) x.Value).
                            SingleOrDefault()
                        End If

                    ' Any other name reads that attribute directly. The second test skips matching
                    ' elements that lack the attribute, so a missing attribute gives Nothing
                    ' instead of an exception. And, unlike AndAlso, evaluates both tests.
                    Case Else
                        lcAttribute = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey And
                                                   x.Attribute(pmAttributeName) IsNot Nothing).
                            Select(Function(x) x.Attribute(pmAttributeName).Value).
                            SingleOrDefault()
                End Select

            Case XmlType.UserFlags
                Select Case pmAttributeName
                    ' Uses the same ancestor rule as "ModuleName": the element just below the root
                    ' that contains the matched flag, identified by its tag name.
                    Case "FlagCategory"
                        lcAttribute = pmXElementList.
                           Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey AndAlso
                                                  x.Ancestors().Count > 1).
                           Select(Function(x) x.Ancestors().ToList()(x.Ancestors().Count - 2).Name.LocalName).
                           SingleOrDefault()
                    ' Returns the tag name of the flag's direct parent. When that parent is the
                    ' "Flags" element the flag has no tab module, and Nothing is returned.
                    Case "TabModuleName"
                        Dim lcParent = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey AndAlso
                                                   x.Parent IsNot Nothing).
                            Select(Function(x) x.Parent).
                            ToList().
                            SingleOrDefault()
                        If lcParent IsNot Nothing AndAlso lcParent.Name.LocalName <> "Flags" Then
                            lcAttribute = lcParent.Name.LocalName
                        End If
                    ' Unlike the DefaultPageMenu default branch, this does not check that the
                    ' attribute exists, so a matching element without pmAttributeName raises
                    ' NullReferenceException. Callers must only ask for attributes that every
                    ' keyed element carries.
                    Case Else
                        lcAttribute = pmXElementList.
                            Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey).
                            Select(Function(x) x.Attribute(pmAttributeName).Value).
                            SingleOrDefault()
                End Select

            ' Generic lookup for all remaining XML types, with the same requirement that the
            ' matched element carries pmAttributeName and that at most one element has the key.
            Case Else
                lcAttribute = pmXElementList.
                    Where(Function(x) x.Attribute(pmKeyAttributeName) = pmKey).
                    Select(Function(x) x.Attribute(pmAttributeName).Value).
                    SingleOrDefault()

        End Select

        ' Holds a String found by the chosen branch, or Nothing when no element or attribute
        ' matched.
        Return lcAttribute

    End Function


End Class
End Namespace
