' Supplies Entity Framework with ready-made Entity SQL mapping views for 17 store-side entity
' sets. The class extends EntityViewContainer, and each private GetView function builds one
' KeyValuePair: the key is the store set's full name under BayanModelStoreContainer, and the value
' is a query that rebuilds that set's rows from a single set in BayanEntities. The functions take
' no arguments, read no fields and change no state, so they can be called in any order and any
' number of times. Every query has the same two levels: an inner SELECT copies each conceptual
' column under an alias carrying the type name as prefix, and an outer SELECT VALUE passes those
' aliases, by position, to the store type's constructor.
Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits Global.System.Data.Mapping.EntityViewContainer
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmployeeTickets"
        Private Function GetView22() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The local pair is built from constants only, so there is no input that could be
            ' empty, null or out of range.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The line break right after "-- Constructing EmployeeTickets" is required: Entity SQL
            ' treats "--" as a comment running to the end of the line, so without vbCrLf the
            ' constructor and the FROM clause would be swallowed by the comment. Example: the
            ' inner SELECT yields 15 columns (14 properties plus the constant _from0), and the
            ' constructor receives the 14 property aliases from ClusterCode to WFRequestID.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeTickets", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeTickets" & vbCrLf &
                "        [BayanModel.Store.EmployeeTickets](T1.EmployeeTickets_ClusterCode, T1.EmployeeTickets_PropertyCode, T1.EmployeeTickets_EmployeeNumber, T1.EmployeeTickets_AdjustmentFlag, T1.EmployeeTickets_AgeGroupCode, T1.EmployeeTickets_TicketDate, T1.EmployeeTickets_Credit, T1.EmployeeTickets_TicketCount, T1.EmployeeTickets_TicketCost, T1.EmployeeTickets_TicketDescription, T1.EmployeeTickets_PayMonth, T1.EmployeeTickets_Posted, T1.EmployeeTickets_AddedBySystem, T1.EmployeeTickets_WFRequestID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeTickets_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeTickets_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeTickets_EmployeeNumber, " & vbCrLf &
                "            T.AdjustmentFlag AS EmployeeTickets_AdjustmentFlag, " & vbCrLf &
                "            T.AgeGroupCode AS EmployeeTickets_AgeGroupCode, " & vbCrLf &
                "            T.TicketDate AS EmployeeTickets_TicketDate, " & vbCrLf &
                "            T.Credit AS EmployeeTickets_Credit, " & vbCrLf &
                "            T.TicketCount AS EmployeeTickets_TicketCount, " & vbCrLf &
                "            T.TicketCost AS EmployeeTickets_TicketCost, " & vbCrLf &
                "            T.TicketDescription AS EmployeeTickets_TicketDescription, " & vbCrLf &
                "            T.PayMonth AS EmployeeTickets_PayMonth, " & vbCrLf &
                "            T.Posted AS EmployeeTickets_Posted, " & vbCrLf &
                "            T.AddedBySystem AS EmployeeTickets_AddedBySystem, " & vbCrLf &
                "            T.WFRequestID AS EmployeeTickets_WFRequestID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeeTickets AS T" & vbCrLf &
                "    ) AS T1")
            ' KeyValuePair is a structure, so the caller gets its own copy of the pair; the
            ' strings it holds are immutable.
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmployeeTypes"
        Private Function GetView23() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Same pattern as the other functions: a fresh pair on every call, with no caching, so
            ' repeated calls return equal strings.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The square brackets escape the qualified type name BayanModel.Store.EmployeeTypes.
            ' Constructor arguments bind by position, not by alias: the eight aliases, ClusterCode
            ' first and BOTCodeValue last, must follow the store type's property order, or values
            ' land in the wrong properties or the types fail to match.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeTypes", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeTypes" & vbCrLf &
                "        [BayanModel.Store.EmployeeTypes](T1.EmployeeTypes_ClusterCode, T1.EmployeeTypes_PropertyCode, T1.EmployeeTypes_EmployeeTypeCode, T1.EmployeeTypes_EmployeeTypeName, T1.EmployeeTypes_EmployeeTypeNameAlternate, T1.EmployeeTypes_UseSegmentedEmployeeNumbering, T1.EmployeeTypes_PaymentDurationCode, T1.EmployeeTypes_BOTCodeValue)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeTypes_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeTypes_PropertyCode, " & vbCrLf &
                "            T.EmployeeTypeCode AS EmployeeTypes_EmployeeTypeCode, " & vbCrLf &
                "            T.EmployeeTypeName AS EmployeeTypes_EmployeeTypeName, " & vbCrLf &
                "            T.EmployeeTypeNameAlternate AS EmployeeTypes_EmployeeTypeNameAlternate, " & vbCrLf &
                "            T.UseSegmentedEmployeeNumbering AS EmployeeTypes_UseSegmentedEmployeeNumbering, " & vbCrLf &
                "            T.PaymentDurationCode AS EmployeeTypes_PaymentDurationCode, " & vbCrLf &
                "            T.BOTCodeValue AS EmployeeTypes_BOTCodeValue, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeeTypes AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmployeeVacationBalances"
        Private Function GetView24() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Each inner column gets the EmployeeVacationBalances_ prefix so that the outer
            ' constructor names T1 columns without ambiguity. Adding a property means adding both
            ' an aliased inner column and a constructor argument at the same position. Here, five
            ' properties give five arguments and six inner columns once _from0 is counted.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeVacationBalances", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeVacationBalances" & vbCrLf &
                "        [BayanModel.Store.EmployeeVacationBalances](T1.EmployeeVacationBalances_ClusterCode, T1.EmployeeVacationBalances_PropertyCode, T1.EmployeeVacationBalances_EmployeeNumber, T1.EmployeeVacationBalances_VacationTypeCode, T1.EmployeeVacationBalances_CurrentBalance)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeVacationBalances_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeVacationBalances_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeVacationBalances_EmployeeNumber, " & vbCrLf &
                "            T.VacationTypeCode AS EmployeeVacationBalances_VacationTypeCode, " & vbCrLf &
                "            T.CurrentBalance AS EmployeeVacationBalances_CurrentBalance, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeeVacationBalances AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmployeeVacationEntitlements"
        Private Function GetView25() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key's set name and the FROM clause's set name are written out separately, so
            ' renaming one leaves the other unchanged. Six properties, ending with EntitlementDays
            ' and Fixed, are passed in the same order in which they are selected.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeVacationEntitlements", vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeVacationEntitlements" & vbCrLf &
                "        [BayanModel.Store.EmployeeVacationEntitlements](T1.EmployeeVacationEntitlements_ClusterCode, T1.EmployeeVacationEntitlements_PropertyCode, T1.EmployeeVacationEntitlements_EmployeeNumber, T1.EmployeeVacationEntitlements_VacationTypeCode, T1.EmployeeVacationEntitlements_EntitlementDays, T1.EmployeeVacationEntitlements_Fixed)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeVacationEntitlements_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeVacationEntitlements_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeeVacationEntitlements_EmployeeNumber, " & vbCrLf &
                "            T.VacationTypeCode AS EmployeeVacationEntitlements_VacationTypeCode, " & vbCrLf &
                "            T.EntitlementDays AS EmployeeVacationEntitlements_EntitlementDays, " & vbCrLf &
                "            T.Fixed AS EmployeeVacationEntitlements_Fixed, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeeVacationEntitlements AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmployeeVacations"
        Private Function GetView26() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Only this view is assembled with a StringBuilder. The value 2070 is just the
            ' starting capacity, and the builder grows if the appended text is longer, so the
            ' number affects allocation but not the query text.
            Dim sbEntitySQL As New System.Text.StringBuilder(2070)
            ' The first fragment opens with a line break and ends the "-- Constructing
            ' EmployeeVacations" comment with vbCrLf. This keeps the type constructor on its own
            ' line, outside the Entity SQL comment.
            sbEntitySQL.Append(vbCrLf & "    SELECT VALUE -- Constructing EmployeeVacations" & vbCrLf & "        [BayanModel.Store.")
            ' Fragments are cut at arbitrary points, even inside identifiers:
            ' EmployeeVacations_PropertyCode is split between this Append and the next. Edit the
            ' joined text and re-split it, dropping or doubling no characters.
            sbEntitySQL.Append("EmployeeVacations](T1.EmployeeVacations_ClusterCode, T1.EmployeeVacations_Proper")
            sbEntitySQL.Append("tyCode, T1.EmployeeVacations_EmployeeNumber, T1.EmployeeVacations_VacationTypeCo")
            ' The arguments run ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode,
            ' AdjustmentFlag, StartDate and on to VacationAmount, 19 in all. This order must match
            ' the store type's property order.
            sbEntitySQL.Append("de, T1.EmployeeVacations_AdjustmentFlag, T1.EmployeeVacations_StartDate, T1.Empl")
            sbEntitySQL.Append("oyeeVacations_EndDate, T1.EmployeeVacations_VacationDays, T1.EmployeeVacations_V")
            sbEntitySQL.Append("acationDescription, T1.EmployeeVacations_Credit, T1.EmployeeVacations_DocumentNu")
            sbEntitySQL.Append("mber, T1.EmployeeVacations_AddedBySystem, T1.EmployeeVacations_AddedByTK, T1.Emp")
            sbEntitySQL.Append("loyeeVacations_TKPostingID, T1.EmployeeVacations_Posted, T1.EmployeeVacations_Pa")
            sbEntitySQL.Append("yMonth, T1.EmployeeVacations_WFRequestID, T1.EmployeeVacations_PrepaymentID, T1.")
            ' This fragment closes the constructor after the VacationAmount argument and opens the
            ' FROM subquery. The inner column list that follows must name the same 19 properties,
            ' each with the EmployeeVacations_ prefix.
            sbEntitySQL.Append("EmployeeVacations_VacationAmount)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Cl")
            sbEntitySQL.Append("usterCode AS EmployeeVacations_ClusterCode, " & vbCrLf & "            T.PropertyCode AS Empl")
            sbEntitySQL.Append("oyeeVacations_PropertyCode, " & vbCrLf & "            T.EmployeeNumber AS EmployeeVacations_")
            sbEntitySQL.Append("EmployeeNumber, " & vbCrLf & "            T.VacationTypeCode AS EmployeeVacations_VacationTy")
            ' Some fragments end partway through indentation spaces. These cuts only split
            ' whitespace and do not affect parsing.
            sbEntitySQL.Append("peCode, " & vbCrLf & "            T.AdjustmentFlag AS EmployeeVacations_AdjustmentFlag, " & vbCrLf & "  ")
            sbEntitySQL.Append("          T.StartDate AS EmployeeVacations_StartDate, " & vbCrLf & "            T.EndDate AS")
            sbEntitySQL.Append(" EmployeeVacations_EndDate, " & vbCrLf & "            T.VacationDays AS EmployeeVacations_Va")
            sbEntitySQL.Append("cationDays, " & vbCrLf & "            T.VacationDescription AS EmployeeVacations_VacationDes")
            ' The line breaks inside these fragments only lay out the columns. The parser ignores
            ' them; a line break matters only where it ends the "--" comment at the start.
            sbEntitySQL.Append("cription, " & vbCrLf & "            T.Credit AS EmployeeVacations_Credit, " & vbCrLf & "            T.Do")
            sbEntitySQL.Append("cumentNumber AS EmployeeVacations_DocumentNumber, " & vbCrLf & "            T.AddedBySystem ")
            sbEntitySQL.Append("AS EmployeeVacations_AddedBySystem, " & vbCrLf & "            T.AddedByTK AS EmployeeVacatio")
            sbEntitySQL.Append("ns_AddedByTK, " & vbCrLf & "            T.TKPostingID AS EmployeeVacations_TKPostingID, " & vbCrLf & "  ")
            sbEntitySQL.Append("          T.Posted AS EmployeeVacations_Posted, " & vbCrLf & "            T.PayMonth AS Empl")
            sbEntitySQL.Append("oyeeVacations_PayMonth, " & vbCrLf & "            T.WFRequestID AS EmployeeVacations_WFReque")
            sbEntitySQL.Append("stID, " & vbCrLf & "            T.PrepaymentID AS EmployeeVacations_PrepaymentID, " & vbCrLf & "        ")
            ' VacationAmount is the last property column; only the constant True AS _from0 follows
            ' it before the FROM clause.
            sbEntitySQL.Append("    T.VacationAmount AS EmployeeVacations_VacationAmount, " & vbCrLf & "            True AS ")
            ' The source is BayanEntities.EmployeeVacations, aliased T. The subquery is aliased
            ' T1, the name that every constructor argument above refers to.
            sbEntitySQL.Append("_from0" & vbCrLf & "        FROM BayanEntities.EmployeeVacations AS T" & vbCrLf & "    ) AS T1")
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The builder is turned into a string only once, after every fragment has been
            ' appended. The key follows the same container.set form as in the other functions.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeVacations", sbEntitySQL.ToString())
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.EmploymentCheckList"
        Private Function GetView27() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The brackets name the type EmploymentCheckList, while the FROM clause names the
            ' conceptual set EmploymentCheckLists, in the plural. These are separate names, so
            ' they can differ, as they do here. Five arguments run from ClusterCode to
            ' CLNameAlternate.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmploymentCheckList", vbCrLf &
                "    SELECT VALUE -- Constructing EmploymentCheckList" & vbCrLf &
                "        [BayanModel.Store.EmploymentCheckList](T1.EmploymentCheckList_ClusterCode, T1.EmploymentCheckList_PropertyCode, T1.EmploymentCheckList_CLCode, T1.EmploymentCheckList_CLName, T1.EmploymentCheckList_CLNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmploymentCheckList_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmploymentCheckList_PropertyCode, " & vbCrLf &
                "            T.CLCode AS EmploymentCheckList_CLCode, " & vbCrLf &
                "            T.CLName AS EmploymentCheckList_CLName, " & vbCrLf &
                "            T.CLNameAlternate AS EmploymentCheckList_CLNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmploymentCheckLists AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.ExternalInterfaceDetails"
        Private Function GetView28() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Eleven properties, from ClusterCode to IsPaddingRight, are selected and passed in
            ' the same order. Each column is copied by name, with no expression or conversion, as
            ' in every view of this class.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ExternalInterfaceDetails", vbCrLf &
                "    SELECT VALUE -- Constructing ExternalInterfaceDetails" & vbCrLf &
                "        [BayanModel.Store.ExternalInterfaceDetails](T1.ExternalInterfaceDetails_ClusterCode, T1.ExternalInterfaceDetails_PropertyCode, T1.ExternalInterfaceDetails_InterfaceCode, T1.ExternalInterfaceDetails_LinePosition, T1.ExternalInterfaceDetails_LineType, T1.ExternalInterfaceDetails_FieldPosition, T1.ExternalInterfaceDetails_FieldValue, T1.ExternalInterfaceDetails_FieldSize, T1.ExternalInterfaceDetails_FieldFormat, T1.ExternalInterfaceDetails_PaddingChar, T1.ExternalInterfaceDetails_IsPaddingRight)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS ExternalInterfaceDetails_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS ExternalInterfaceDetails_PropertyCode, " & vbCrLf &
                "            T.InterfaceCode AS ExternalInterfaceDetails_InterfaceCode, " & vbCrLf &
                "            T.LinePosition AS ExternalInterfaceDetails_LinePosition, " & vbCrLf &
                "            T.LineType AS ExternalInterfaceDetails_LineType, " & vbCrLf &
                "            T.FieldPosition AS ExternalInterfaceDetails_FieldPosition, " & vbCrLf &
                "            T.FieldValue AS ExternalInterfaceDetails_FieldValue, " & vbCrLf &
                "            T.FieldSize AS ExternalInterfaceDetails_FieldSize, " & vbCrLf &
                "            T.FieldFormat AS ExternalInterfaceDetails_FieldFormat, " & vbCrLf &
                "            T.PaddingChar AS ExternalInterfaceDetails_PaddingChar, " & vbCrLf &
                "            T.IsPaddingRight AS ExternalInterfaceDetails_IsPaddingRight, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.ExternalInterfaceDetails AS T" & vbCrLf &
                "    ) AS T1")
            ' Apart from the vbCrLf constants, the returned text is fixed, so every call yields an
            ' equal string for the same store set.
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.ExternalInterfaces"
        Private Function GetView29() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' With 15 properties, from ClusterCode to TextEncodingTypeID, this is one of the
            ' widest views here. UserPassword and FilePassword pass through unchanged, like every
            ' other column.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.ExternalInterfaces", vbCrLf &
                "    SELECT VALUE -- Constructing ExternalInterfaces" & vbCrLf &
                "        [BayanModel.Store.ExternalInterfaces](T1.ExternalInterfaces_ClusterCode, T1.ExternalInterfaces_PropertyCode, T1.ExternalInterfaces_InterfaceCode, T1.ExternalInterfaces_InterfaceName, T1.ExternalInterfaces_InterfaceNameAlternate, T1.ExternalInterfaces_FTPSite, T1.ExternalInterfaces_UserName, T1.ExternalInterfaces_UserPassword, T1.ExternalInterfaces_InterfaceTypeCode, T1.ExternalInterfaces_FilePath, T1.ExternalInterfaces_FilePassword, T1.ExternalInterfaces_FixedSizeExport, T1.ExternalInterfaces_ExportDelimiter, T1.ExternalInterfaces_SystemRecord, T1.ExternalInterfaces_TextEncodingTypeID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS ExternalInterfaces_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS ExternalInterfaces_PropertyCode, " & vbCrLf &
                "            T.InterfaceCode AS ExternalInterfaces_InterfaceCode, " & vbCrLf &
                "            T.InterfaceName AS ExternalInterfaces_InterfaceName, " & vbCrLf &
                "            T.InterfaceNameAlternate AS ExternalInterfaces_InterfaceNameAlternate, " & vbCrLf &
                "            T.FTPSite AS ExternalInterfaces_FTPSite, " & vbCrLf &
                "            T.UserName AS ExternalInterfaces_UserName, " & vbCrLf &
                "            T.UserPassword AS ExternalInterfaces_UserPassword, " & vbCrLf &
                "            T.InterfaceTypeCode AS ExternalInterfaces_InterfaceTypeCode, " & vbCrLf &
                "            T.FilePath AS ExternalInterfaces_FilePath, " & vbCrLf &
                "            T.FilePassword AS ExternalInterfaces_FilePassword, " & vbCrLf &
                "            T.FixedSizeExport AS ExternalInterfaces_FixedSizeExport, " & vbCrLf &
                "            T.ExportDelimiter AS ExternalInterfaces_ExportDelimiter, " & vbCrLf &
                "            T.SystemRecord AS ExternalInterfaces_SystemRecord, " & vbCrLf &
                "            T.TextEncodingTypeID AS ExternalInterfaces_TextEncodingTypeID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.ExternalInterfaces AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.FundEmployeeTypes"
        Private Function GetView30() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' No argument or field is read, so the result cannot depend on prior calls.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Four columns: ClusterCode and PropertyCode, which every view in this class selects
            ' first, then FundCode and EmployeeTypeCode.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.FundEmployeeTypes", vbCrLf &
                "    SELECT VALUE -- Constructing FundEmployeeTypes" & vbCrLf &
                "        [BayanModel.Store.FundEmployeeTypes](T1.FundEmployeeTypes_ClusterCode, T1.FundEmployeeTypes_PropertyCode, T1.FundEmployeeTypes_FundCode, T1.FundEmployeeTypes_EmployeeTypeCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS FundEmployeeTypes_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS FundEmployeeTypes_PropertyCode, " & vbCrLf &
                "            T.FundCode AS FundEmployeeTypes_FundCode, " & vbCrLf &
                "            T.EmployeeTypeCode AS FundEmployeeTypes_EmployeeTypeCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.FundEmployeeTypes AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.FundExclusions"
        Private Function GetView31() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Same four-column shape as FundEmployeeTypes, but the last argument is EmployeeNumber
            ' rather than EmployeeTypeCode, and the source is BayanEntities.FundExclusions.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.FundExclusions", vbCrLf &
                "    SELECT VALUE -- Constructing FundExclusions" & vbCrLf &
                "        [BayanModel.Store.FundExclusions](T1.FundExclusions_ClusterCode, T1.FundExclusions_PropertyCode, T1.FundExclusions_FundCode, T1.FundExclusions_EmployeeNumber)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS FundExclusions_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS FundExclusions_PropertyCode, " & vbCrLf &
                "            T.FundCode AS FundExclusions_FundCode, " & vbCrLf &
                "            T.EmployeeNumber AS FundExclusions_EmployeeNumber, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.FundExclusions AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.Grades"
        Private Function GetView32() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Eleven arguments, ending with OvertimeCompensationMethodID and BOTCodeValue.
            ' InterfaceCode is selected as a plain column: every view in this class reads exactly
            ' one set, with no join, here BayanEntities.Grades.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Grades", vbCrLf &
                "    SELECT VALUE -- Constructing Grades" & vbCrLf &
                "        [BayanModel.Store.Grades](T1.Grades_ClusterCode, T1.Grades_PropertyCode, T1.Grades_GradeCode, T1.Grades_GradeName, T1.Grades_GradeNameAlternate, T1.Grades_LevelCode, T1.Grades_InterfaceCode, T1.Grades_SCPoints, T1.Grades_EligibleForOvertime, T1.Grades_OvertimeCompensationMethodID, T1.Grades_BOTCodeValue)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Grades_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS Grades_PropertyCode, " & vbCrLf &
                "            T.GradeCode AS Grades_GradeCode, " & vbCrLf &
                "            T.GradeName AS Grades_GradeName, " & vbCrLf &
                "            T.GradeNameAlternate AS Grades_GradeNameAlternate, " & vbCrLf &
                "            T.LevelCode AS Grades_LevelCode, " & vbCrLf &
                "            T.InterfaceCode AS Grades_InterfaceCode, " & vbCrLf &
                "            T.SCPoints AS Grades_SCPoints, " & vbCrLf &
                "            T.EligibleForOvertime AS Grades_EligibleForOvertime, " & vbCrLf &
                "            T.OvertimeCompensationMethodID AS Grades_OvertimeCompensationMethodID, " & vbCrLf &
                "            T.BOTCodeValue AS Grades_BOTCodeValue, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.Grades AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.HealthStates"
        Private Function GetView33() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' HealthStates has the same five-column layout as HirePoints and HireSources: two
            ' leading codes, a type-specific code, a name and an alternate name.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.HealthStates", vbCrLf &
                "    SELECT VALUE -- Constructing HealthStates" & vbCrLf &
                "        [BayanModel.Store.HealthStates](T1.HealthStates_ClusterCode, T1.HealthStates_PropertyCode, T1.HealthStates_HealthStateCode, T1.HealthStates_HealthStateName, T1.HealthStates_HealthStateNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS HealthStates_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS HealthStates_PropertyCode, " & vbCrLf &
                "            T.HealthStateCode AS HealthStates_HealthStateCode, " & vbCrLf &
                "            T.HealthStateName AS HealthStates_HealthStateName, " & vbCrLf &
                "            T.HealthStateNameAlternate AS HealthStates_HealthStateNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.HealthStates AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.HirePoints"
        Private Function GetView34() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Property names are used exactly as they are spelled, HirePointsCode beside
            ' HirePointName. Entity SQL resolves T.HirePointsCode by name, so any other spelling
            ' would fail to resolve.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.HirePoints", vbCrLf &
                "    SELECT VALUE -- Constructing HirePoints" & vbCrLf &
                "        [BayanModel.Store.HirePoints](T1.HirePoints_ClusterCode, T1.HirePoints_PropertyCode, T1.HirePoints_HirePointsCode, T1.HirePoints_HirePointName, T1.HirePoints_HirePointNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS HirePoints_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS HirePoints_PropertyCode, " & vbCrLf &
                "            T.HirePointsCode AS HirePoints_HirePointsCode, " & vbCrLf &
                "            T.HirePointName AS HirePoints_HirePointName, " & vbCrLf &
                "            T.HirePointNameAlternate AS HirePoints_HirePointNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.HirePoints AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.HireSources"
        Private Function GetView35() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Five arguments, in order: ClusterCode, PropertyCode, HireSourceCode, HireSourceName
            ' and HireSourceNameAlternate.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.HireSources", vbCrLf &
                "    SELECT VALUE -- Constructing HireSources" & vbCrLf &
                "        [BayanModel.Store.HireSources](T1.HireSources_ClusterCode, T1.HireSources_PropertyCode, T1.HireSources_HireSourceCode, T1.HireSources_HireSourceName, T1.HireSources_HireSourceNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS HireSources_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS HireSources_PropertyCode, " & vbCrLf &
                "            T.HireSourceCode AS HireSources_HireSourceCode, " & vbCrLf &
                "            T.HireSourceName AS HireSources_HireSourceName, " & vbCrLf &
                "            T.HireSourceNameAlternate AS HireSources_HireSourceNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.HireSources AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.MessagesLog"
        Private Function GetView36() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' As with EmploymentCheckList, the source set MessagesLogs differs from the type name
            ' MessagesLog. The key uses MessagesLog after the container prefix. Six arguments end
            ' with MessageID and MessageDescription.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MessagesLog", vbCrLf &
                "    SELECT VALUE -- Constructing MessagesLog" & vbCrLf &
                "        [BayanModel.Store.MessagesLog](T1.MessagesLog_ClusterCode, T1.MessagesLog_PropertyCode, T1.MessagesLog_EmployeeNumber, T1.MessagesLog_MessageTypeCode, T1.MessagesLog_MessageID, T1.MessagesLog_MessageDescription)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MessagesLog_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MessagesLog_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS MessagesLog_EmployeeNumber, " & vbCrLf &
                "            T.MessageTypeCode AS MessagesLog_MessageTypeCode, " & vbCrLf &
                "            T.MessageID AS MessagesLog_MessageID, " & vbCrLf &
                "            T.MessageDescription AS MessagesLog_MessageDescription, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MessagesLogs AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.MonthlyExchangeRates"
        Private Function GetView37() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Five properties. PayMonth comes before CurrencyCode in both the inner list and the
            ' constructor, and this shared order is what makes the positional binding correct.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyExchangeRates", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyExchangeRates" & vbCrLf &
                "        [BayanModel.Store.MonthlyExchangeRates](T1.MonthlyExchangeRates_ClusterCode, T1.MonthlyExchangeRates_PropertyCode, T1.MonthlyExchangeRates_PayMonth, T1.MonthlyExchangeRates_CurrencyCode, T1.MonthlyExchangeRates_ExchangeRate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyExchangeRates_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyExchangeRates_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyExchangeRates_PayMonth, " & vbCrLf &
                "            T.CurrencyCode AS MonthlyExchangeRates_CurrencyCode, " & vbCrLf &
                "            T.ExchangeRate AS MonthlyExchangeRates_ExchangeRate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyExchangeRates AS T" & vbCrLf &
                "    ) AS T1")
            Return result
        End Function
    
        'Gets the Entity SQL for the view that returns instances of type "BayanModel.Store.MonthlyLeaves"
        Private Function GetView38() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Twelve properties, ending with Posted, PostedBy and PostedOn.
            ' DeductionVacationTypeCode sits between DeductedDays and Posted in both lists, so
            ' inserting a property means keeping both lists aligned.
            result = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyLeaves", vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyLeaves" & vbCrLf &
                "        [BayanModel.Store.MonthlyLeaves](T1.MonthlyLeaves_ClusterCode, T1.MonthlyLeaves_PropertyCode, T1.MonthlyLeaves_PayMonth, T1.MonthlyLeaves_EmployeeNumber, T1.MonthlyLeaves_VacationTypeCode, T1.MonthlyLeaves_TotalHours, T1.MonthlyLeaves_DeductedHours, T1.MonthlyLeaves_DeductedDays, T1.MonthlyLeaves_DeductionVacationTypeCode, T1.MonthlyLeaves_Posted, T1.MonthlyLeaves_PostedBy, T1.MonthlyLeaves_PostedOn)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyLeaves_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyLeaves_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyLeaves_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyLeaves_EmployeeNumber, " & vbCrLf &
                "            T.VacationTypeCode AS MonthlyLeaves_VacationTypeCode, " & vbCrLf &
                "            T.TotalHours AS MonthlyLeaves_TotalHours, " & vbCrLf &
                "            T.DeductedHours AS MonthlyLeaves_DeductedHours, " & vbCrLf &
                "            T.DeductedDays AS MonthlyLeaves_DeductedDays, " & vbCrLf &
                "            T.DeductionVacationTypeCode AS MonthlyLeaves_DeductionVacationTypeCode, " & vbCrLf &
                "            T.Posted AS MonthlyLeaves_Posted, " & vbCrLf &
                "            T.PostedBy AS MonthlyLeaves_PostedBy, " & vbCrLf &
                "            T.PostedOn AS MonthlyLeaves_PostedOn, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyLeaves AS T" & vbCrLf &
                "    ) AS T1")
            ' This view is built the same way as the others, so a change to the common query shape
            ' has to be repeated in every GetView function.
            Return result
        End Function
    
    End Class

End Namespace
