' Supplies Entity SQL view text for fourteen store entity sets of BayanModelStoreContainer. Each
' function returns one key/value pair: the store set name and a query that builds that set's rows.
' Every query has the same shape. An inner SELECT reads each column of the same-named set in
' BayanEntities, renames it to Set_Column and adds a constant True column named _from0. An outer
' SELECT VALUE then passes the renamed columns, by position, to the BayanModel.Store type
' constructor. The class inherits Entity Framework's EntityViewContainer, and the functions share
' no state, so they can be called in any order and any number of times.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the Properties store set. The query is appended in fragments that
        ''' cut through identifiers, such as "[BayanModel.Store.Propert" followed by
        ''' "ies](T1.Properties_ClusterCode, ...". An edit must therefore keep the joined text
        ''' correct character for character, while the split points themselves carry no meaning.
        ''' Moving text between fragments changes nothing, as long as no character is lost or
        ''' doubled at a boundary.
        ''' </summary>
        Private Function GetView107() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' 2768 is only the starting capacity of the StringBuilder. If the appended text is
            ' longer the builder grows, and if it is shorter the spare room stays empty, so the
            ' query's correctness never depends on this number.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2768)
            ' The leading CRLF is just whitespace to the parser. The CRLF after "-- Constructing
            ' Properties" is required, because an Entity SQL "--" comment runs to the end of the
            ' line. Without that line break, the type constructor and the rest of the text up to
            ' the next CRLF would be read as comment.
            builder.Append(ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing Properties" & ChrW(13) & ChrW(10) & "        [BayanModel.Store.Propert")
            builder.Append("ies](T1.Properties_ClusterCode, T1.Properties_PropertyCode, T1.Properties_Proper")
            ' Type constructor arguments are matched to the members of BayanModel.Store.Properties
            ' by position, not by name. These 26 T1 columns must therefore follow that type's
            ' property order exactly. Swapping two of them would put, for example, a phone value
            ' into the mobile member, or fail when the types differ.
            builder.Append("tyName, T1.Properties_PropertyNameAlternate, T1.Properties_CountryCode, T1.Prope")
            builder.Append("rties_PropertyAddress, T1.Properties_PropertyAddressAlternate, T1.Properties_Pro")
            builder.Append("pertyIncomeTaxNumber, T1.Properties_PropertyPOBox, T1.Properties_PropertyPhone, ")
            builder.Append("T1.Properties_PropertyMobile, T1.Properties_PropertyLogo, T1.Properties_Property")
            builder.Append("RepresentativeName, T1.Properties_PropertyDistrictName, T1.Properties_PropertySt")
            builder.Append("reetName, T1.Properties_SocialSecurityCompanyName, T1.Properties_SocialSecurityP")
            builder.Append("ropertyNumber, T1.Properties_SocialSecurityPropertyName, T1.Properties_SocialSec")
            builder.Append("urityLiaisonName, T1.Properties_City, T1.Properties_PostalCode, T1.Properties_MO")
            builder.Append("LNumber, T1.Properties_PropertyHeadPropertyCode, T1.Properties_PropertyHeadNumbe")
            ' The constructor list closes with TKBlocked, the 26th argument. The inner query that
            ' follows is aliased T1 at its end, which is why every argument above is qualified
            ' with "T1.".
            builder.Append("r, T1.Properties_HRBlocked, T1.Properties_TKBlocked)" & ChrW(13) & ChrW(10) & "    FROM (" & ChrW(13) & ChrW(10) & "        SELECT")
            ' Each column T.X is renamed to Properties_X, and the outer list refers to it by that
            ' alias. The inner columns may appear in any order, but each alias must match its T1
            ' reference letter for letter, or the name fails to resolve.
            builder.Append(" " & ChrW(13) & ChrW(10) & "            T.ClusterCode AS Properties_ClusterCode, " & ChrW(13) & ChrW(10) & "            T.Property")
            builder.Append("Code AS Properties_PropertyCode, " & ChrW(13) & ChrW(10) & "            T.PropertyName AS Properties_Prop")
            builder.Append("ertyName, " & ChrW(13) & ChrW(10) & "            T.PropertyNameAlternate AS Properties_PropertyNameAltern")
            builder.Append("ate, " & ChrW(13) & ChrW(10) & "            T.CountryCode AS Properties_CountryCode, " & ChrW(13) & ChrW(10) & "            T.Prop")
            builder.Append("ertyAddress AS Properties_PropertyAddress, " & ChrW(13) & ChrW(10) & "            T.PropertyAddressAltern")
            builder.Append("ate AS Properties_PropertyAddressAlternate, " & ChrW(13) & ChrW(10) & "            T.PropertyIncomeTaxNum")
            builder.Append("ber AS Properties_PropertyIncomeTaxNumber, " & ChrW(13) & ChrW(10) & "            T.PropertyPOBox AS Prop")
            builder.Append("erties_PropertyPOBox, " & ChrW(13) & ChrW(10) & "            T.PropertyPhone AS Properties_PropertyPhone,")
            builder.Append(" " & ChrW(13) & ChrW(10) & "            T.PropertyMobile AS Properties_PropertyMobile, " & ChrW(13) & ChrW(10) & "            T.Pr")
            builder.Append("opertyLogo AS Properties_PropertyLogo, " & ChrW(13) & ChrW(10) & "            T.PropertyRepresentativeNam")
            builder.Append("e AS Properties_PropertyRepresentativeName, " & ChrW(13) & ChrW(10) & "            T.PropertyDistrictName")
            builder.Append(" AS Properties_PropertyDistrictName, " & ChrW(13) & ChrW(10) & "            T.PropertyStreetName AS Prope")
            builder.Append("rties_PropertyStreetName, " & ChrW(13) & ChrW(10) & "            T.SocialSecurityCompanyName AS Propertie")
            builder.Append("s_SocialSecurityCompanyName, " & ChrW(13) & ChrW(10) & "            T.SocialSecurityPropertyNumber AS Pro")
            builder.Append("perties_SocialSecurityPropertyNumber, " & ChrW(13) & ChrW(10) & "            T.SocialSecurityPropertyName")
            builder.Append(" AS Properties_SocialSecurityPropertyName, " & ChrW(13) & ChrW(10) & "            T.SocialSecurityLiaison")
            builder.Append("Name AS Properties_SocialSecurityLiaisonName, " & ChrW(13) & ChrW(10) & "            T.City AS Properties")
            builder.Append("_City, " & ChrW(13) & ChrW(10) & "            T.PostalCode AS Properties_PostalCode, " & ChrW(13) & ChrW(10) & "            T.MOLN")
            builder.Append("umber AS Properties_MOLNumber, " & ChrW(13) & ChrW(10) & "            T.PropertyHeadPropertyCode AS Prope")
            builder.Append("rties_PropertyHeadPropertyCode, " & ChrW(13) & ChrW(10) & "            T.PropertyHeadNumber AS Properties")
            builder.Append("_PropertyHeadNumber, " & ChrW(13) & ChrW(10) & "            T.HRBlocked AS Properties_HRBlocked, " & ChrW(13) & ChrW(10) & "      ")
            ' _from0 is a constant True added to every inner row. The outer constructor list does
            ' not read it, so the constructed Properties value has only the 26 members listed
            ' above.
            builder.Append("      T.TKBlocked AS Properties_TKBlocked, " & ChrW(13) & ChrW(10) & "            True AS _from0" & ChrW(13) & ChrW(10) & "       ")
            ' Reading from BayanEntities.Properties with no WHERE or JOIN makes the view one to
            ' one: each entity in that set yields exactly one store row, and an empty set yields
            ' an empty store set.
            builder.Append(" FROM BayanEntities.Properties AS T" & ChrW(13) & ChrW(10) & "    ) AS T1")
            ' The key names the store extent this view defines, as container.set. It carries the
            ' same set name as the [BayanModel.Store.Properties] constructor and the
            ' BayanEntities.Properties source, so a rename must change all three together.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.Properties", builder.ToString)
            Return result
        End Function

        ''' <summary>
        ''' Builds the WFRequesterRules view with the same structure as the Properties view.
        ''' Twenty-one columns pass through unchanged, and fragment boundaries again fall inside
        ''' names; for example, "[BayanModel.Store.W" and "FRequesterRules]" join to
        ''' "[BayanModel.Store.WFRequesterRules]".
        ''' </summary>
        Private Function GetView108() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Only an initial capacity for the StringBuilder. The output text does not depend on
            ' it, and a longer query simply makes the builder grow.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2457)
            ' As in the Properties view, the CRLF directly after the "-- Constructing" comment
            ' ends that comment. Everything from "[BayanModel.Store.W" onward must start on a new
            ' line to be parsed as the constructor.
            builder.Append(ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing WFRequesterRules" & ChrW(13) & ChrW(10) & "        [BayanModel.Store.W")
            builder.Append("FRequesterRules](T1.WFRequesterRules_ClusterCode, T1.WFRequesterRules_RequestCat")
            builder.Append("Code, T1.WFRequesterRules_RuleNumber, T1.WFRequesterRules_RequesterPropertyCode,")
            builder.Append(" T1.WFRequesterRules_RequesterUnitID, T1.WFRequesterRules_RequesterRoleID, T1.WF")
            builder.Append("RequesterRules_PropertyCode, T1.WFRequesterRules_UnitID, T1.WFRequesterRules_Occ")
            builder.Append("upationCode, T1.WFRequesterRules_EmployeeTypeCode, T1.WFRequesterRules_Recursive")
            ' The constructor interleaves requester-side and target-side columns, for example
            ' RequesterOccupationCode after RequestTypeID. That order mirrors the store type's
            ' member order, so it must not be regrouped by meaning.
            builder.Append(", T1.WFRequesterRules_RequestTypeID, T1.WFRequesterRules_RequesterOccupationCode")
            builder.Append(", T1.WFRequesterRules_UnitCollectionID, T1.WFRequesterRules_OccupationCollection")
            builder.Append("ID, T1.WFRequesterRules_EmployeeTypeCollectionID, T1.WFRequesterRules_RequesterG")
            builder.Append("radeCode, T1.WFRequesterRules_GradeCode, T1.WFRequesterRules_GradeCollectionID, ")
            ' RequesterDesignationID is the 21st and last argument. The outer list is positional,
            ' while the inner SELECT below is matched by alias name; only the outer order has to
            ' follow the store type.
            builder.Append("T1.WFRequesterRules_LimitToDomain, T1.WFRequesterRules_RequesterDesignationID)" & ChrW(13) & ChrW(10))
            ' The inner SELECT starts here. Each of its 21 aliases must exist for the outer list
            ' to resolve, and an alias that is renamed on one side only breaks the view.
            builder.Append("    FROM (" & ChrW(13) & ChrW(10) & "        SELECT " & ChrW(13) & ChrW(10) & "            T.ClusterCode AS WFRequesterRules_Clust")
            builder.Append("erCode, " & ChrW(13) & ChrW(10) & "            T.RequestCatCode AS WFRequesterRules_RequestCatCode, " & ChrW(13) & ChrW(10) & "   ")
            builder.Append("         T.RuleNumber AS WFRequesterRules_RuleNumber, " & ChrW(13) & ChrW(10) & "            T.RequesterP")
            builder.Append("ropertyCode AS WFRequesterRules_RequesterPropertyCode, " & ChrW(13) & ChrW(10) & "            T.Requester")
            builder.Append("UnitID AS WFRequesterRules_RequesterUnitID, " & ChrW(13) & ChrW(10) & "            T.RequesterRoleID AS W")
            builder.Append("FRequesterRules_RequesterRoleID, " & ChrW(13) & ChrW(10) & "            T.PropertyCode AS WFRequesterRule")
            builder.Append("s_PropertyCode, " & ChrW(13) & ChrW(10) & "            T.UnitID AS WFRequesterRules_UnitID, " & ChrW(13) & ChrW(10) & "           ")
            builder.Append(" T.OccupationCode AS WFRequesterRules_OccupationCode, " & ChrW(13) & ChrW(10) & "            T.EmployeeTy")
            builder.Append("peCode AS WFRequesterRules_EmployeeTypeCode, " & ChrW(13) & ChrW(10) & "            T.Recursive AS WFRequ")
            builder.Append("esterRules_Recursive, " & ChrW(13) & ChrW(10) & "            T.RequestTypeID AS WFRequesterRules_RequestT")
            builder.Append("ypeID, " & ChrW(13) & ChrW(10) & "            T.RequesterOccupationCode AS WFRequesterRules_RequesterOccu")
            builder.Append("pationCode, " & ChrW(13) & ChrW(10) & "            T.UnitCollectionID AS WFRequesterRules_UnitCollectionI")
            builder.Append("D, " & ChrW(13) & ChrW(10) & "            T.OccupationCollectionID AS WFRequesterRules_OccupationCollecti")
            builder.Append("onID, " & ChrW(13) & ChrW(10) & "            T.EmployeeTypeCollectionID AS WFRequesterRules_EmployeeTypeC")
            builder.Append("ollectionID, " & ChrW(13) & ChrW(10) & "            T.RequesterGradeCode AS WFRequesterRules_RequesterGra")
            builder.Append("deCode, " & ChrW(13) & ChrW(10) & "            T.GradeCode AS WFRequesterRules_GradeCode, " & ChrW(13) & ChrW(10) & "            T")
            builder.Append(".GradeCollectionID AS WFRequesterRules_GradeCollectionID, " & ChrW(13) & ChrW(10) & "            T.LimitT")
            builder.Append("oDomain AS WFRequesterRules_LimitToDomain, " & ChrW(13) & ChrW(10) & "            T.RequesterDesignationI")
            ' The constant True column _from0 is added here as in the other views. The outer
            ' constructor list does not reference it.
            builder.Append("D AS WFRequesterRules_RequesterDesignationID, " & ChrW(13) & ChrW(10) & "            True AS _from0" & ChrW(13) & ChrW(10) & "    ")
            ' Reads BayanEntities.WFRequesterRules with no filter, so each entity maps to one
            ' store row.
            builder.Append("    FROM BayanEntities.WFRequesterRules AS T" & ChrW(13) & ChrW(10) & "    ) AS T1")
            ' The key matches the set named in the constructor and in the FROM clause. It is
            ' returned together with the built text as one pair.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequesterRules", builder.ToString)
            Return result
        End Function

        Private Function GetView109() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' The whole EmployeeDependantOfficialDocuments query is written as one string
            ' expression, with " _" line continuations that split only the source and not the
            ' text. It produces the same query structure as the StringBuilder views. Nine columns
            ' pass through, with DependantNumber placed between EmployeeNumber and
            ' DocumentTypeCode in both the constructor list and the inner SELECT.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeDependantOfficialDocuments", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeDependantOfficialDocuments" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeDependantOfficialDocuments](T1.EmployeeDependantOfficialDocuments_ClusterCode, T1.EmployeeDependantOfficialDocuments_PropertyCode, T1.EmployeeDependantOfficialDocuments_EmployeeNumber, T1.EmployeeDependantOfficialDocuments_DependantNumber, T1.EmployeeDependantOfficialDocuments_DocumentTypeCode, T1.EmployeeDependantOfficialDocuments_DocumentNumber, T1.EmployeeDependantOfficialDocuments_ExpiryDate, T1.EmployeeDependantOfficialDocuments_IssueDate, T1.EmployeeDependantOfficialDocuments_IssuePlace)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeDependantOfficialDocuments_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS EmployeeDependantOfficialDocuments_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.EmployeeNumber AS EmployeeDependantOfficialDocuments_EmployeeNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.DependantNumber AS EmployeeDependantOfficialDocuments_DependantNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.DocumentTypeCode AS EmployeeDependantOfficialDocuments_DocumentTypeCode, " & ChrW(13) & ChrW(10) & _
                    "            T.DocumentNumber AS EmployeeDependantOfficialDocuments_DocumentNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.ExpiryDate AS EmployeeDependantOfficialDocuments_ExpiryDate, " & ChrW(13) & ChrW(10) & _
                    "            T.IssueDate AS EmployeeDependantOfficialDocuments_IssueDate, " & ChrW(13) & ChrW(10) & _
                    "            T.IssuePlace AS EmployeeDependantOfficialDocuments_IssuePlace, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeDependantOfficialDocuments AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            ' The pair is a value type and is built fresh inside the function; no field holds it,
            ' so repeated calls return equal but separate pairs.
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeOfficialDocuments view matches GetView109 except that it has no
        ''' DependantNumber column, which leaves eight. The two queries keep their column order and
        ''' aliases separately, so a change to one document set does not carry over to the other.
        ''' </summary>
        Private Function GetView110() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeOfficialDocuments", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeOfficialDocuments" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeOfficialDocuments](T1.EmployeeOfficialDocuments_ClusterCode, T1.EmployeeOfficialDocuments_PropertyCode, T1.EmployeeOfficialDocuments_EmployeeNumber, T1.EmployeeOfficialDocuments_DocumentTypeCode, T1.EmployeeOfficialDocuments_DocumentNumber, T1.EmployeeOfficialDocuments_ExpiryDate, T1.EmployeeOfficialDocuments_IssueDate, T1.EmployeeOfficialDocuments_IssuePlace)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeOfficialDocuments_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS EmployeeOfficialDocuments_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.EmployeeNumber AS EmployeeOfficialDocuments_EmployeeNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.DocumentTypeCode AS EmployeeOfficialDocuments_DocumentTypeCode, " & ChrW(13) & ChrW(10) & _
                    "            T.DocumentNumber AS EmployeeOfficialDocuments_DocumentNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.ExpiryDate AS EmployeeOfficialDocuments_ExpiryDate, " & ChrW(13) & ChrW(10) & _
                    "            T.IssueDate AS EmployeeOfficialDocuments_IssueDate, " & ChrW(13) & ChrW(10) & _
                    "            T.IssuePlace AS EmployeeOfficialDocuments_IssuePlace, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeOfficialDocuments AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The OccupationGrades view has five columns, with Active last. The constructor receives
        ''' exactly five arguments, which must equal the member count and order of
        ''' BayanModel.Store.OccupationGrades, or construction fails.
        ''' </summary>
        Private Function GetView111() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.OccupationGrades", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing OccupationGrades" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.OccupationGrades](T1.OccupationGrades_ClusterCode, T1.OccupationGrades_PropertyCode, T1.OccupationGrades_OccupationCode, T1.OccupationGrades_GradeCode, T1.OccupationGrades_Active)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS OccupationGrades_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS OccupationGrades_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.OccupationCode AS OccupationGrades_OccupationCode, " & ChrW(13) & ChrW(10) & _
                    "            T.GradeCode AS OccupationGrades_GradeCode, " & ChrW(13) & ChrW(10) & _
                    "            T.Active AS OccupationGrades_Active, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.OccupationGrades AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementAllowances view has eight columns, with PropertyCode third, ahead of
        ''' AllowanceCode and StartDate. The old, increase and new amounts are copied as they are.
        ''' The view computes nothing, so no rule such as old plus increase equals new is checked or
        ''' derived here.
        ''' </summary>
        Private Function GetView112() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementAllowances", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementAllowances" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementAllowances](T1.EmployeeMovementAllowances_ClusterCode, T1.EmployeeMovementAllowances_MovementID, T1.EmployeeMovementAllowances_PropertyCode, T1.EmployeeMovementAllowances_AllowanceCode, T1.EmployeeMovementAllowances_StartDate, T1.EmployeeMovementAllowances_OldAllowanceAmount, T1.EmployeeMovementAllowances_AllowanceIncreaseAmount, T1.EmployeeMovementAllowances_NewAllowanceAmount)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementAllowances_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementAllowances_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS EmployeeMovementAllowances_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.AllowanceCode AS EmployeeMovementAllowances_AllowanceCode, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementAllowances_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldAllowanceAmount AS EmployeeMovementAllowances_OldAllowanceAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.AllowanceIncreaseAmount AS EmployeeMovementAllowances_AllowanceIncreaseAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.NewAllowanceAmount AS EmployeeMovementAllowances_NewAllowanceAmount, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementAllowances AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementBonusEligibilities view copies five columns one to one: ClusterCode,
        ''' MovementID, StartDate, and the old and new eligibility values. It has no PropertyCode
        ''' column, unlike the allowance view.
        ''' </summary>
        Private Function GetView113() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementBonusEligibilities", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementBonusEligibilities" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementBonusEligibilities](T1.EmployeeMovementBonusEligibilities_ClusterCode, T1.EmployeeMovementBonusEligibilities_MovementID, T1.EmployeeMovementBonusEligibilities_StartDate, T1.EmployeeMovementBonusEligibilities_OldEligibleForBonus, T1.EmployeeMovementBonusEligibilities_NewEligibleForBonus)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementBonusEligibilities_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementBonusEligibilities_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementBonusEligibilities_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldEligibleForBonus AS EmployeeMovementBonusEligibilities_OldEligibleForBonus, " & ChrW(13) & ChrW(10) & _
                    "            T.NewEligibleForBonus AS EmployeeMovementBonusEligibilities_NewEligibleForBonus, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementBonusEligibilities AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementContractMaritalStates view has five columns in the same pattern as
        ''' the bonus view, ending with the old then the new marital state code. Old must stay
        ''' before New in both lists, because the constructor is positional.
        ''' </summary>
        Private Function GetView114() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementContractMaritalStates", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementContractMaritalStates" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementContractMaritalStates](T1.EmployeeMovementContractMaritalStates_ClusterCode, T1.EmployeeMovementContractMaritalStates_MovementID, T1.EmployeeMovementContractMaritalStates_StartDate, T1.EmployeeMovementContractMaritalStates_OldContractMaritalStateCode, T1.EmployeeMovementContractMaritalStates_NewContractMaritalStateCode)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementContractMaritalStates_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementContractMaritalStates_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementContractMaritalStates_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldContractMaritalStateCode AS EmployeeMovementContractMaritalStates_OldContractMaritalStateCode, " & ChrW(13) & ChrW(10) & _
                    "            T.NewContractMaritalStateCode AS EmployeeMovementContractMaritalStates_NewContractMaritalStateCode, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementContractMaritalStates AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementDependantTicketEntitlements view has eight columns. It carries
        ''' EmployeeNumber and DependantNumber but only the months-per-ticket pair, while the
        ''' employee-level ticket view in GetView120 also carries the class, sector and entitlement
        ''' pairs.
        ''' </summary>
        Private Function GetView115() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementDependantTicketEntitlements", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementDependantTicketEntitlements" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementDependantTicketEntitlements](T1.EmployeeMovementDependantTicketEntitlements_ClusterCode, T1.EmployeeMovementDependantTicketEntitlements_MovementID, T1.EmployeeMovementDependantTicketEntitlements_PropertyCode, T1.EmployeeMovementDependantTicketEntitlements_EmployeeNumber, T1.EmployeeMovementDependantTicketEntitlements_DependantNumber, T1.EmployeeMovementDependantTicketEntitlements_StartDate, T1.EmployeeMovementDependantTicketEntitlements_OldMonthsPerTicketEntitlement, T1.EmployeeMovementDependantTicketEntitlements_NewMonthsPerTicketEntitlement)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementDependantTicketEntitlements_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementDependantTicketEntitlements_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS EmployeeMovementDependantTicketEntitlements_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.EmployeeNumber AS EmployeeMovementDependantTicketEntitlements_EmployeeNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.DependantNumber AS EmployeeMovementDependantTicketEntitlements_DependantNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementDependantTicketEntitlements_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldMonthsPerTicketEntitlement AS EmployeeMovementDependantTicketEntitlements_OldMonthsPerTicketEntitlement, " & ChrW(13) & ChrW(10) & _
                    "            T.NewMonthsPerTicketEntitlement AS EmployeeMovementDependantTicketEntitlements_NewMonthsPerTicketEntitlement, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementDependantTicketEntitlements AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementIncreases view has six columns: the ClusterCode, MovementID and
        ''' StartDate prefix, then OldBasicSalary, IncreaseAmount and NewBasicSalary. The amounts
        ''' are copied, not computed, so an inconsistent row passes through unchanged.
        ''' </summary>
        Private Function GetView116() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementIncreases", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementIncreases" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementIncreases](T1.EmployeeMovementIncreases_ClusterCode, T1.EmployeeMovementIncreases_MovementID, T1.EmployeeMovementIncreases_StartDate, T1.EmployeeMovementIncreases_OldBasicSalary, T1.EmployeeMovementIncreases_IncreaseAmount, T1.EmployeeMovementIncreases_NewBasicSalary)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementIncreases_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementIncreases_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementIncreases_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldBasicSalary AS EmployeeMovementIncreases_OldBasicSalary, " & ChrW(13) & ChrW(10) & _
                    "            T.IncreaseAmount AS EmployeeMovementIncreases_IncreaseAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.NewBasicSalary AS EmployeeMovementIncreases_NewBasicSalary, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementIncreases AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementOvertimeEligibilities view has seven columns, grouped old-then-new
        ''' rather than by attribute: OldEligibleForOvertime, OldOvertimeCompensationMethodID,
        ''' NewEligibleForOvertime, NewOvertimeCompensationMethodID. Regrouping them by attribute
        ''' would misassign values in the positional constructor.
        ''' </summary>
        Private Function GetView117() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementOvertimeEligibilities", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementOvertimeEligibilities" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementOvertimeEligibilities](T1.EmployeeMovementOvertimeEligibilities_ClusterCode, T1.EmployeeMovementOvertimeEligibilities_MovementID, T1.EmployeeMovementOvertimeEligibilities_StartDate, T1.EmployeeMovementOvertimeEligibilities_OldEligibleForOvertime, T1.EmployeeMovementOvertimeEligibilities_OldOvertimeCompensationMethodID, T1.EmployeeMovementOvertimeEligibilities_NewEligibleForOvertime, T1.EmployeeMovementOvertimeEligibilities_NewOvertimeCompensationMethodID)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementOvertimeEligibilities_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementOvertimeEligibilities_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementOvertimeEligibilities_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldEligibleForOvertime AS EmployeeMovementOvertimeEligibilities_OldEligibleForOvertime, " & ChrW(13) & ChrW(10) & _
                    "            T.OldOvertimeCompensationMethodID AS EmployeeMovementOvertimeEligibilities_OldOvertimeCompensationMethodID, " & ChrW(13) & ChrW(10) & _
                    "            T.NewEligibleForOvertime AS EmployeeMovementOvertimeEligibilities_NewEligibleForOvertime, " & ChrW(13) & ChrW(10) & _
                    "            T.NewOvertimeCompensationMethodID AS EmployeeMovementOvertimeEligibilities_NewOvertimeCompensationMethodID, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementOvertimeEligibilities AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovements view has twelve columns, including MovementDocument,
        ''' MovementDocumentType, Posted, PayMonth and WFRequestID. It is a flat copy of
        ''' BayanEntities.EmployeeMovements, with no join to the movement detail sets even though
        ''' those share MovementID.
        ''' </summary>
        Private Function GetView118() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovements", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovements" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovements](T1.EmployeeMovements_ClusterCode, T1.EmployeeMovements_MovementID, T1.EmployeeMovements_PropertyCode, T1.EmployeeMovements_EmployeeNumber, T1.EmployeeMovements_MovementDate, T1.EmployeeMovements_MovementReasonCode, T1.EmployeeMovements_ReferenceNumber, T1.EmployeeMovements_MovementDocument, T1.EmployeeMovements_MovementDocumentType, T1.EmployeeMovements_Posted, T1.EmployeeMovements_PayMonth, T1.EmployeeMovements_WFRequestID)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovements_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovements_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.PropertyCode AS EmployeeMovements_PropertyCode, " & ChrW(13) & ChrW(10) & _
                    "            T.EmployeeNumber AS EmployeeMovements_EmployeeNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementDate AS EmployeeMovements_MovementDate, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementReasonCode AS EmployeeMovements_MovementReasonCode, " & ChrW(13) & ChrW(10) & _
                    "            T.ReferenceNumber AS EmployeeMovements_ReferenceNumber, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementDocument AS EmployeeMovements_MovementDocument, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementDocumentType AS EmployeeMovements_MovementDocumentType, " & ChrW(13) & ChrW(10) & _
                    "            T.Posted AS EmployeeMovements_Posted, " & ChrW(13) & ChrW(10) & _
                    "            T.PayMonth AS EmployeeMovements_PayMonth, " & ChrW(13) & ChrW(10) & _
                    "            T.WFRequestID AS EmployeeMovements_WFRequestID, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovements AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' The EmployeeMovementServiceCharges view has nine columns. After the three-column prefix
        ''' come three old/new pairs in order: SCPoints, FixedSCAmount, then SCAmount. Each pair
        ''' keeps Old before New to match the store type's positions.
        ''' </summary>
        Private Function GetView119() As System.Collections.Generic.KeyValuePair(Of String, String)
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementServiceCharges", _
                    ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementServiceCharges" & ChrW(13) & ChrW(10) & _
                    "        [BayanModel.Store.EmployeeMovementServiceCharges](T1.EmployeeMovementServiceCharges_ClusterCode, T1.EmployeeMovementServiceCharges_MovementID, T1.EmployeeMovementServiceCharges_StartDate, T1.EmployeeMovementServiceCharges_OldSCPoints, T1.EmployeeMovementServiceCharges_NewSCPoints, T1.EmployeeMovementServiceCharges_OldFixedSCAmount, T1.EmployeeMovementServiceCharges_NewFixedSCAmount, T1.EmployeeMovementServiceCharges_OldSCAmount, T1.EmployeeMovementServiceCharges_NewSCAmount)" & ChrW(13) & ChrW(10) & _
                    "    FROM (" & ChrW(13) & ChrW(10) & _
                    "        SELECT " & ChrW(13) & ChrW(10) & _
                    "            T.ClusterCode AS EmployeeMovementServiceCharges_ClusterCode, " & ChrW(13) & ChrW(10) & _
                    "            T.MovementID AS EmployeeMovementServiceCharges_MovementID, " & ChrW(13) & ChrW(10) & _
                    "            T.StartDate AS EmployeeMovementServiceCharges_StartDate, " & ChrW(13) & ChrW(10) & _
                    "            T.OldSCPoints AS EmployeeMovementServiceCharges_OldSCPoints, " & ChrW(13) & ChrW(10) & _
                    "            T.NewSCPoints AS EmployeeMovementServiceCharges_NewSCPoints, " & ChrW(13) & ChrW(10) & _
                    "            T.OldFixedSCAmount AS EmployeeMovementServiceCharges_OldFixedSCAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.NewFixedSCAmount AS EmployeeMovementServiceCharges_NewFixedSCAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.OldSCAmount AS EmployeeMovementServiceCharges_OldSCAmount, " & ChrW(13) & ChrW(10) & _
                    "            T.NewSCAmount AS EmployeeMovementServiceCharges_NewSCAmount, " & ChrW(13) & ChrW(10) & _
                    "            True AS _from0" & ChrW(13) & ChrW(10) & _
                    "        FROM BayanEntities.EmployeeMovementServiceCharges AS T" & ChrW(13) & ChrW(10) & _
                    "    ) AS T1")
            Return result
        End Function

        ''' <summary>
        ''' Builds the EmployeeMovementTicketEntitlements view with a StringBuilder, as in the first
        ''' two views. Its twelve columns put StartDate before PropertyCode, the reverse of the
        ''' allowance view. The order follows this store type's own member order and must not be
        ''' aligned with the other views.
        ''' </summary>
        Private Function GetView120() As System.Collections.Generic.KeyValuePair(Of String, String)
            ' Starting capacity only; the appended text may be longer or shorter without affecting
            ' the query.
            Dim builder As System.Text.StringBuilder = New System.Text.StringBuilder(2076)
            ' The CRLF after the "-- Constructing" comment ends that comment before the
            ' constructor. The opening "[" is appended here and the type name continues in the
            ' next fragment, so the two fragments must stay adjacent.
            builder.Append(ChrW(13) & ChrW(10) & "    SELECT VALUE -- Constructing EmployeeMovementTicketEntitlements" & ChrW(13) & ChrW(10) & "        [")
            builder.Append("BayanModel.Store.EmployeeMovementTicketEntitlements](T1.EmployeeMovementTicketEn")
            builder.Append("titlements_ClusterCode, T1.EmployeeMovementTicketEntitlements_MovementID, T1.Emp")
            builder.Append("loyeeMovementTicketEntitlements_StartDate, T1.EmployeeMovementTicketEntitlements")
            ' OldTicketEntitlement and NewTicketEntitlement come directly after PropertyCode. The
            ' later pairs follow the same pattern: months per ticket, class code, then sector
            ' code, each with Old before New.
            builder.Append("_PropertyCode, T1.EmployeeMovementTicketEntitlements_OldTicketEntitlement, T1.Em")
            builder.Append("ployeeMovementTicketEntitlements_NewTicketEntitlement, T1.EmployeeMovementTicket")
            builder.Append("Entitlements_OldMonthsPerTicketEntitlement, T1.EmployeeMovementTicketEntitlement")
            builder.Append("s_NewMonthsPerTicketEntitlement, T1.EmployeeMovementTicketEntitlements_OldTicket")
            builder.Append("ClassCode, T1.EmployeeMovementTicketEntitlements_NewTicketClassCode, T1.Employee")
            builder.Append("MovementTicketEntitlements_OldTicketSectorCode, T1.EmployeeMovementTicketEntitle")
            ' The constructor closes after NewTicketSectorCode, the twelfth argument. The inner
            ' SELECT begins in the same fragment, and its first alias is split across the boundary
            ' as "T.ClusterCo" followed by "de".
            builder.Append("ments_NewTicketSectorCode)" & ChrW(13) & ChrW(10) & "    FROM (" & ChrW(13) & ChrW(10) & "        SELECT " & ChrW(13) & ChrW(10) & "            T.ClusterCo")
            builder.Append("de AS EmployeeMovementTicketEntitlements_ClusterCode, " & ChrW(13) & ChrW(10) & "            T.MovementID")
            builder.Append(" AS EmployeeMovementTicketEntitlements_MovementID, " & ChrW(13) & ChrW(10) & "            T.StartDate AS ")
            builder.Append("EmployeeMovementTicketEntitlements_StartDate, " & ChrW(13) & ChrW(10) & "            T.PropertyCode AS Em")
            builder.Append("ployeeMovementTicketEntitlements_PropertyCode, " & ChrW(13) & ChrW(10) & "            T.OldTicketEntitlem")
            builder.Append("ent AS EmployeeMovementTicketEntitlements_OldTicketEntitlement, " & ChrW(13) & ChrW(10) & "            T.")
            builder.Append("NewTicketEntitlement AS EmployeeMovementTicketEntitlements_NewTicketEntitlement,")
            ' The months-per-ticket aliases are defined here. Both must equal the T1 names in the
            ' constructor, including the "EmployeeMovementTicketEntitlements_" prefix that is
            ' split across fragments.
            builder.Append(" " & ChrW(13) & ChrW(10) & "            T.OldMonthsPerTicketEntitlement AS EmployeeMovementTicketEntitlem")
            builder.Append("ents_OldMonthsPerTicketEntitlement, " & ChrW(13) & ChrW(10) & "            T.NewMonthsPerTicketEntitlemen")
            builder.Append("t AS EmployeeMovementTicketEntitlements_NewMonthsPerTicketEntitlement, " & ChrW(13) & ChrW(10) & "       ")
            builder.Append("     T.OldTicketClassCode AS EmployeeMovementTicketEntitlements_OldTicketClassCo")
            builder.Append("de, " & ChrW(13) & ChrW(10) & "            T.NewTicketClassCode AS EmployeeMovementTicketEntitlements_New")
            builder.Append("TicketClassCode, " & ChrW(13) & ChrW(10) & "            T.OldTicketSectorCode AS EmployeeMovementTicketEn")
            builder.Append("titlements_OldTicketSectorCode, " & ChrW(13) & ChrW(10) & "            T.NewTicketSectorCode AS EmployeeM")
            ' The last real column is followed by the constant True _from0 column, which the outer
            ' constructor does not read.
            builder.Append("ovementTicketEntitlements_NewTicketSectorCode, " & ChrW(13) & ChrW(10) & "            True AS _from0" & ChrW(13) & ChrW(10) & "   ")
            ' Reads BayanEntities.EmployeeMovementTicketEntitlements with no filter or join and
            ' closes the inner query as T1, so each entity yields one store row.
            builder.Append("     FROM BayanEntities.EmployeeMovementTicketEntitlements AS T" & ChrW(13) & ChrW(10) & "    ) AS T1")
            ' The key uses the same set name as the constructor and the FROM clause. The
            ' StringBuilder content becomes the value only through ToString here, so appends made
            ' after this line would not be included.
            Dim result As System.Collections.Generic.KeyValuePair(Of String, String) = New System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeMovementTicketEntitlements", builder.ToString)
            Return result
        End Function
    End Class
End Namespace
