' Supplies, for sixteen entity sets of the BayanEntities container, the Entity SQL text that maps
' each entity to its store table. Each GetView method takes no input and keeps no state: it builds
' one query string and pairs it with the qualified entity set name in a KeyValuePair, so the
' methods can run in any order, any number of times. Every query has the same shape. An inner
' SELECT reads one BayanModelStoreContainer table and renames each column to a TypeName_Column
' alias, and an outer SELECT VALUE passes those aliases by position to a BayanModel entity
' constructor. Because the methods are Private, only code inside this class can call them.
Option Strict Off
Option Explicit On

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Produces the view for BOIndemnityMappings. Its constructor takes 18 arguments in this
        ''' order: ClusterCode, PropertyCode, RuleID, RuleNumber, then code and collection-ID pairs
        ''' for unit, employee type, grade and occupation, then EmployeeNumber, the
        ''' DBAccountNumber/DBTValues and CRAccountNumber/CRTValues pairs, and finally
        ''' EmployeeCollectionID. EmployeeCollectionID comes last, apart from EmployeeNumber, so it
        ''' does not follow the pair pattern of the other filters. The query has no WHERE clause, so
        ''' each row of the store table yields exactly one entity.
        ''' </summary>
        Private Function GetView538() As KeyValuePair(Of String, String)
            ' The number passed here is only the builder's starting allocation. If the appended
            ' text is longer, the builder grows by itself; if it is shorter, the spare room is
            ' simply unused. Editing the query text therefore never needs this figure changed for
            ' the result to be correct.
            Dim viewText As New System.Text.StringBuilder(2134)
            ' The query text starts with a CR LF pair, and a CR LF pair follows every literal. The
            ' pair after the first SELECT line is essential. "-- Constructing BOIndemnityMappings"
            ' is an Entity SQL comment that runs to the end of its line, so without that break the
            ' whole constructor call would fall inside the comment and the query would lose its
            ' projection. The remaining breaks only lay out the text. Because the parentheses nest
            ' to the right, the long closing run must exactly match the openings.
            viewText.Append((Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing BOIndemnityMappings" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.BOIndemnityMapping](T1.BOIndemnityMapping_ClusterCode, T1.BOIndemnityMapping_PropertyCode, T1.BOIndemnityMapping_RuleID, T1.BOIndemnityMapping_RuleNumber, T1.BOIndemnityMapping_UnitID, T1.BOIndemnityMapping_UnitCollectionID, T1.BOIndemnityMapping_EmployeeTypeCode, T1.BOIndemnityMapping_EmployeeTypeCollectionID, T1.BOIndemnityMapping_GradeCode, T1.BOIndemnityMapping_GradeCollectionID, T1.BOIndemnityMapping_OccupationCode, T1.BOIndemnityMapping_OccupationCollectionID, T1.BOIndemnityMapping_EmployeeNumber, T1.BOIndemnityMapping_DBAccountNumber, T1.BOIndemnityMapping_DBTValues, T1.BOIndemnityMapping_CRAccountNumber, T1.BOIndemnityMapping_CRTValues, T1.BOIndemnityMapping_EmployeeCollectionID)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS BOIndemnityMapping_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS BOIndemnityMapping_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleID AS BOIndemnityMapping_RuleID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleNumber AS BOIndemnityMapping_RuleNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitID AS BOIndemnityMapping_UnitID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitCollectionID AS BOIndemnityMapping_UnitCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCode AS BOIndemnityMapping_EmployeeTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCollectionID AS BOIndemnityMapping_EmployeeTypeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCode AS BOIndemnityMapping_GradeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCollectionID AS BOIndemnityMapping_GradeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCode AS BOIndemnityMapping_OccupationCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCollectionID AS BOIndemnityMapping_OccupationCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeNumber AS BOIndemnityMapping_EmployeeNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBAccountNumber AS BOIndemnityMapping_DBAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBTValues AS BOIndemnityMapping_DBTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRAccountNumber AS BOIndemnityMapping_CRAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRTValues AS BOIndemnityMapping_CRTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeCollectionID AS BOIndemnityMapping_EmployeeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.BOIndemnityMappings AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
            ' The key is the entity set name qualified by the conceptual container, BayanEntities.
            ' The query reads BayanModelStoreContainer.BOIndemnityMappings, a store name that
            ' matches the set name here only by choice. GetView539 shows the two can differ. The
            ' builder received a single Append, so ToString returns the full query text.
            Return New KeyValuePair(Of String, String)("BayanEntities.BOIndemnityMappings", viewText.ToString)
        End Function
        ''' <summary>
        ''' Produces the view for BOSetups, a 14-argument constructor with settings rather than rule
        ''' mappings. It has no RuleID, RuleNumber or collection-ID columns. Its arguments are
        ''' ClusterCode and PropertyCode followed by system code and path, three account/T-value
        ''' style columns, TCodes, three flag-like columns and WagesReceivableAccountNumber. The
        ''' SELECT VALUE form makes the query return the constructed BOSetup values themselves, not
        ''' rows that merely contain them.
        ''' </summary>
        Private Function GetView539() As KeyValuePair(Of String, String)
            ' The entity set is BOSetups, plural, but the FROM clause reads the singular store
            ' table BayanModelStoreContainer.BOSetup. Renaming one side does not rename the other:
            ' the key must match the conceptual set and the FROM name must match the store set.
            ' Unlike GetView538, this method returns the concatenated expression directly, without
            ' a StringBuilder, and the string it returns has the same form.
            Return New KeyValuePair(Of String, String)("BayanEntities.BOSetups", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing BOSetups" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.BOSetup](T1.BOSetup_ClusterCode, T1.BOSetup_PropertyCode, T1.BOSetup_BOSystemCode, T1.BOSetup_BOSystemPath, T1.BOSetup_NetSalaryAccountNumber, T1.BOSetup_NetSalaryTValues, T1.BOSetup_UnclaimedWagesAccountNumber, T1.BOSetup_UnclaimedWagesTValues, T1.BOSetup_VouchDifferenceAccountNumber, T1.BOSetup_TCodes, T1.BOSetup_GenerateVouchersByEmployeeType, T1.BOSetup_ExcludeTerminatedEmployeesFromPayrollVoucher, T1.BOSetup_ExportWorkingHoursInPayrollVoucher, T1.BOSetup_WagesReceivableAccountNumber)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS BOSetup_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS BOSetup_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.BOSystemCode AS BOSetup_BOSystemCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.BOSystemPath AS BOSetup_BOSystemPath, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.NetSalaryAccountNumber AS BOSetup_NetSalaryAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.NetSalaryTValues AS BOSetup_NetSalaryTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnclaimedWagesAccountNumber AS BOSetup_UnclaimedWagesAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnclaimedWagesTValues AS BOSetup_UnclaimedWagesTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.VouchDifferenceAccountNumber AS BOSetup_VouchDifferenceAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TCodes AS BOSetup_TCodes, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GenerateVouchersByEmployeeType AS BOSetup_GenerateVouchersByEmployeeType, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ExcludeTerminatedEmployeesFromPayrollVoucher AS BOSetup_ExcludeTerminatedEmployeesFromPayrollVoucher, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ExportWorkingHoursInPayrollVoucher AS BOSetup_ExportWorkingHoursInPayrollVoucher, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.WagesReceivableAccountNumber AS BOSetup_WagesReceivableAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.BOSetup AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for BOStatisticMappings, with 17 constructor arguments. It differs
        ''' from the indemnity and ticket layouts in two places. VouchTypeCode sits fourth, between
        ''' RuleID and RuleNumber, and a single AccountNumber/TValues pair replaces the DB and CR
        ''' pairs. Arguments bind by position: T1.BOStatisticMapping_VouchTypeCode fills the fourth
        ''' declared property of BayanModel.BOStatisticMapping. Swapping it with RuleNumber would
        ''' put each value into the other's property, or fail if their types differ.
        ''' </summary>
        Private Function GetView540() As KeyValuePair(Of String, String)
            ' Each store column appears in three places: as T.Column in the inner SELECT, as its
            ' BOStatisticMapping_ alias, and as T1.alias in the constructor. A rename must touch
            ' all three. An alias used in the constructor but missing from the inner SELECT makes
            ' the query invalid. The inner SELECT list follows the same order as the constructor,
            ' which keeps the three lists easy to compare line by line.
            Return New KeyValuePair(Of String, String)("BayanEntities.BOStatisticMappings", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing BOStatisticMappings" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.BOStatisticMapping](T1.BOStatisticMapping_ClusterCode, T1.BOStatisticMapping_PropertyCode, T1.BOStatisticMapping_RuleID, T1.BOStatisticMapping_VouchTypeCode, T1.BOStatisticMapping_RuleNumber, T1.BOStatisticMapping_UnitID, T1.BOStatisticMapping_UnitCollectionID, T1.BOStatisticMapping_EmployeeTypeCode, T1.BOStatisticMapping_EmployeeTypeCollectionID, T1.BOStatisticMapping_GradeCode, T1.BOStatisticMapping_GradeCollectionID, T1.BOStatisticMapping_OccupationCode, T1.BOStatisticMapping_OccupationCollectionID, T1.BOStatisticMapping_EmployeeNumber, T1.BOStatisticMapping_AccountNumber, T1.BOStatisticMapping_TValues, T1.BOStatisticMapping_EmployeeCollectionID)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS BOStatisticMapping_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS BOStatisticMapping_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleID AS BOStatisticMapping_RuleID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.VouchTypeCode AS BOStatisticMapping_VouchTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleNumber AS BOStatisticMapping_RuleNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitID AS BOStatisticMapping_UnitID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitCollectionID AS BOStatisticMapping_UnitCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCode AS BOStatisticMapping_EmployeeTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCollectionID AS BOStatisticMapping_EmployeeTypeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCode AS BOStatisticMapping_GradeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCollectionID AS BOStatisticMapping_GradeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCode AS BOStatisticMapping_OccupationCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCollectionID AS BOStatisticMapping_OccupationCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeNumber AS BOStatisticMapping_EmployeeNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.AccountNumber AS BOStatisticMapping_AccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TValues AS BOStatisticMapping_TValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeCollectionID AS BOStatisticMapping_EmployeeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.BOStatisticMappings AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1"))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for BOTicketMappings. It has the same 18 columns, in the same order,
        ''' as the BOIndemnityMappings view; only the alias prefix, entity type and store table
        ''' differ. Each view lists its columns explicitly, so a column added to one of these
        ''' entities does not reach the other.
        ''' </summary>
        Private Function GetView541() As KeyValuePair(Of String, String)
            ' Unlike GetView538, which has the same column count, this method builds no
            ' StringBuilder and returns the concatenation inline. The choice between the two forms
            ' does not change the resulting string. The key and the FROM clause both use the
            ' BOTicketMappings name, one in each container.
            Return New KeyValuePair(Of String, String)("BayanEntities.BOTicketMappings", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing BOTicketMappings" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.BOTicketMapping](T1.BOTicketMapping_ClusterCode, T1.BOTicketMapping_PropertyCode, T1.BOTicketMapping_RuleID, T1.BOTicketMapping_RuleNumber, T1.BOTicketMapping_UnitID, T1.BOTicketMapping_UnitCollectionID, T1.BOTicketMapping_EmployeeTypeCode, T1.BOTicketMapping_EmployeeTypeCollectionID, T1.BOTicketMapping_GradeCode, T1.BOTicketMapping_GradeCollectionID, T1.BOTicketMapping_OccupationCode, T1.BOTicketMapping_OccupationCollectionID, T1.BOTicketMapping_EmployeeNumber, T1.BOTicketMapping_DBAccountNumber, T1.BOTicketMapping_DBTValues, T1.BOTicketMapping_CRAccountNumber, T1.BOTicketMapping_CRTValues, T1.BOTicketMapping_EmployeeCollectionID)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS BOTicketMapping_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS BOTicketMapping_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleID AS BOTicketMapping_RuleID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleNumber AS BOTicketMapping_RuleNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitID AS BOTicketMapping_UnitID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitCollectionID AS BOTicketMapping_UnitCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCode AS BOTicketMapping_EmployeeTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCollectionID AS BOTicketMapping_EmployeeTypeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCode AS BOTicketMapping_GradeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCollectionID AS BOTicketMapping_GradeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCode AS BOTicketMapping_OccupationCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCollectionID AS BOTicketMapping_OccupationCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeNumber AS BOTicketMapping_EmployeeNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBAccountNumber AS BOTicketMapping_DBAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBTValues AS BOTicketMapping_DBTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRAccountNumber AS BOTicketMapping_CRAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRTValues AS BOTicketMapping_CRTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeCollectionID AS BOTicketMapping_EmployeeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.BOTicketMappings AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for BOVacationTypeMappings, the largest of the mapping views at 20
        ''' constructor arguments. It uses the BOIndemnityMappings layout and inserts
        ''' VacationTypeCode and VacationTypeCollectionID after RuleNumber and before UnitID. As a
        ''' result, UnitID is the seventh argument here but the fifth in the indemnity and ticket
        ''' views. Positions must be checked per entity, never copied across.
        ''' </summary>
        Private Function GetView542() As KeyValuePair(Of String, String)
            ' A new builder is created on every call and never leaves the method, so separate
            ' calls, including concurrent ones, share no text buffer.
            Dim viewText As New System.Text.StringBuilder(2513)
            ' Every column line in the inner SELECT ends with ", ". "True AS _from0" is the only
            ' select item without a trailing comma, and it is the last one. A new column must go
            ' in before that line, with its comma; placing it after would leave the list without a
            ' separator.
            viewText.Append((Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing BOVacationTypeMappings" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.BOVacationTypeMapping](T1.BOVacationTypeMapping_ClusterCode, T1.BOVacationTypeMapping_PropertyCode, T1.BOVacationTypeMapping_RuleID, T1.BOVacationTypeMapping_RuleNumber, T1.BOVacationTypeMapping_VacationTypeCode, T1.BOVacationTypeMapping_VacationTypeCollectionID, T1.BOVacationTypeMapping_UnitID, T1.BOVacationTypeMapping_UnitCollectionID, T1.BOVacationTypeMapping_EmployeeTypeCode, T1.BOVacationTypeMapping_EmployeeTypeCollectionID, T1.BOVacationTypeMapping_GradeCode, T1.BOVacationTypeMapping_GradeCollectionID, T1.BOVacationTypeMapping_OccupationCode, T1.BOVacationTypeMapping_OccupationCollectionID, T1.BOVacationTypeMapping_EmployeeNumber, T1.BOVacationTypeMapping_DBAccountNumber, T1.BOVacationTypeMapping_DBTValues, T1.BOVacationTypeMapping_CRAccountNumber, T1.BOVacationTypeMapping_CRTValues, T1.BOVacationTypeMapping_EmployeeCollectionID)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS BOVacationTypeMapping_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS BOVacationTypeMapping_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleID AS BOVacationTypeMapping_RuleID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RuleNumber AS BOVacationTypeMapping_RuleNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.VacationTypeCode AS BOVacationTypeMapping_VacationTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.VacationTypeCollectionID AS BOVacationTypeMapping_VacationTypeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitID AS BOVacationTypeMapping_UnitID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UnitCollectionID AS BOVacationTypeMapping_UnitCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCode AS BOVacationTypeMapping_EmployeeTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeTypeCollectionID AS BOVacationTypeMapping_EmployeeTypeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCode AS BOVacationTypeMapping_GradeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.GradeCollectionID AS BOVacationTypeMapping_GradeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCode AS BOVacationTypeMapping_OccupationCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.OccupationCollectionID AS BOVacationTypeMapping_OccupationCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeNumber AS BOVacationTypeMapping_EmployeeNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBAccountNumber AS BOVacationTypeMapping_DBAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DBTValues AS BOVacationTypeMapping_DBTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRAccountNumber AS BOVacationTypeMapping_CRAccountNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CRTValues AS BOVacationTypeMapping_CRTValues, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeCollectionID AS BOVacationTypeMapping_EmployeeCollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.BOVacationTypeMappings AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
            ' Pairs the BayanEntities.BOVacationTypeMappings set with the builder's text. The FROM
            ' clause reads a store table of the same name,
            ' BayanModelStoreContainer.BOVacationTypeMappings.
            Return New KeyValuePair(Of String, String)("BayanEntities.BOVacationTypeMappings", viewText.ToString)
        End Function
        ''' <summary>
        ''' Produces the view for PropertyCurrencies, with four arguments: ClusterCode,
        ''' PropertyCode, CurrencyCode and ExchangeRate. The query performs no arithmetic or
        ''' casting. ExchangeRate reaches the entity exactly as the store column holds it, so any
        ''' rounding or conversion must happen outside this view.
        ''' </summary>
        Private Function GetView543() As KeyValuePair(Of String, String)
            ' Both the conceptual set and the store table are named PropertyCurrencies. The string
            ' literals are joined by nested + expressions instead of a builder, and with this few
            ' columns the nesting stays short.
            Return New KeyValuePair(Of String, String)("BayanEntities.PropertyCurrencies", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing PropertyCurrencies" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.PropertyCurrency](T1.PropertyCurrency_ClusterCode, T1.PropertyCurrency_PropertyCode, T1.PropertyCurrency_CurrencyCode, T1.PropertyCurrency_ExchangeRate)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS PropertyCurrency_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS PropertyCurrency_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CurrencyCode AS PropertyCurrency_CurrencyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ExchangeRate AS PropertyCurrency_ExchangeRate, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.PropertyCurrencies AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for SystemCollectionAllowances. Its four arguments are ClusterCode,
        ''' CollectionID, PropertyCode and AllowanceCode. CollectionID comes before PropertyCode
        ''' here, whereas the property-scoped views put PropertyCode second. The order follows the
        ''' entity type's own property declaration, not a shared pattern, so it must not be
        ''' normalised across views.
        ''' </summary>
        Private Function GetView544() As KeyValuePair(Of String, String)
            ' The key and the FROM clause name the same set, SystemCollectionAllowances, in the
            ' two containers. Every table row becomes one entity, because nothing filters the
            ' inner SELECT.
            Return New KeyValuePair(Of String, String)("BayanEntities.SystemCollectionAllowances", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing SystemCollectionAllowances" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.SystemCollectionAllowance](T1.SystemCollectionAllowance_ClusterCode, T1.SystemCollectionAllowance_CollectionID, T1.SystemCollectionAllowance_PropertyCode, T1.SystemCollectionAllowance_AllowanceCode)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS SystemCollectionAllowance_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CollectionID AS SystemCollectionAllowance_CollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS SystemCollectionAllowance_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.AllowanceCode AS SystemCollectionAllowance_AllowanceCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.SystemCollectionAllowances AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for SystemCollectionDeductions. It has the same four-argument shape as
        ''' SystemCollectionAllowances, with DeductionCode in the last position where that view has
        ''' AllowanceCode. CollectionID again precedes PropertyCode.
        ''' </summary>
        Private Function GetView545() As KeyValuePair(Of String, String)
            ' Returns the query for BayanEntities.SystemCollectionDeductions, read from the
            ' matching store table. A column added to this entity has to be added to this query by
            ' hand; it does not carry over from the allowance or vacation-type collection views.
            Return New KeyValuePair(Of String, String)("BayanEntities.SystemCollectionDeductions", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing SystemCollectionDeductions" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.SystemCollectionDeduction](T1.SystemCollectionDeduction_ClusterCode, T1.SystemCollectionDeduction_CollectionID, T1.SystemCollectionDeduction_PropertyCode, T1.SystemCollectionDeduction_DeductionCode)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS SystemCollectionDeduction_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CollectionID AS SystemCollectionDeduction_CollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS SystemCollectionDeduction_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeductionCode AS SystemCollectionDeduction_DeductionCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.SystemCollectionDeductions AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for SystemCollectionVacationTypes, the third view with the
        ''' ClusterCode, CollectionID, PropertyCode layout. Its final argument is VacationTypeCode.
        ''' </summary>
        Private Function GetView546() As KeyValuePair(Of String, String)
            ' The key pairs BayanEntities.SystemCollectionVacationTypes with a query over
            ' BayanModelStoreContainer.SystemCollectionVacationTypes. The inner aliases all carry
            ' the SystemCollectionVacationType_ prefix, so the constructor's T1 references must
            ' use that exact prefix.
            Return New KeyValuePair(Of String, String)("BayanEntities.SystemCollectionVacationTypes", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing SystemCollectionVacationTypes" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.SystemCollectionVacationType](T1.SystemCollectionVacationType_ClusterCode, T1.SystemCollectionVacationType_CollectionID, T1.SystemCollectionVacationType_PropertyCode, T1.SystemCollectionVacationType_VacationTypeCode)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS SystemCollectionVacationType_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CollectionID AS SystemCollectionVacationType_CollectionID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS SystemCollectionVacationType_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.VacationTypeCode AS SystemCollectionVacationType_VacationTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.SystemCollectionVacationTypes AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for Companies, the only entity in this class whose constructor does
        ''' not start with ClusterCode. Its four arguments are CompanyCode, CompanyName,
        ''' CompanyNameAlternate and MasterClusterCode. MasterClusterCode is the fourth and last
        ''' argument, so code that assumes ClusterCode is always the first column of these views
        ''' does not hold here.
        ''' </summary>
        Private Function GetView547() As KeyValuePair(Of String, String)
            ' Both names are Companies, plural, while the entity type in the constructor is
            ' BayanModel.Company. The square brackets around the qualified type name delimit it as
            ' one identifier in Entity SQL.
            Return New KeyValuePair(Of String, String)("BayanEntities.Companies", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing Companies" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.Company](T1.Company_CompanyCode, T1.Company_CompanyName, T1.Company_CompanyNameAlternate, T1.Company_MasterClusterCode)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CompanyCode AS Company_CompanyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CompanyName AS Company_CompanyName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.CompanyNameAlternate AS Company_CompanyNameAlternate, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.MasterClusterCode AS Company_MasterClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.Companies AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for ScouterSetups, with six arguments: ClusterCode, PropertyCode,
        ''' AdjustStartTimeToShiftStartTime, ShowEmployeePicturesGenderCode, DoubleSwipeInterval and
        ''' TKMaximumHours. All values pass through unchanged, so units such as those of
        ''' DoubleSwipeInterval and TKMaximumHours are whatever the store columns hold.
        ''' </summary>
        Private Function GetView548() As KeyValuePair(Of String, String)
            ' As with BOSetups, the plural set ScouterSetups is read from a singular store table,
            ' BayanModelStoreContainer.ScouterSetup. The key and the FROM name must each be kept
            ' in step with their own container when renaming.
            Return New KeyValuePair(Of String, String)("BayanEntities.ScouterSetups", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing ScouterSetups" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.ScouterSetup](T1.ScouterSetup_ClusterCode, T1.ScouterSetup_PropertyCode, T1.ScouterSetup_AdjustStartTimeToShiftStartTime, T1.ScouterSetup_ShowEmployeePicturesGenderCode, T1.ScouterSetup_DoubleSwipeInterval, T1.ScouterSetup_TKMaximumHours)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS ScouterSetup_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS ScouterSetup_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.AdjustStartTimeToShiftStartTime AS ScouterSetup_AdjustStartTimeToShiftStartTime, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ShowEmployeePicturesGenderCode AS ScouterSetup_ShowEmployeePicturesGenderCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DoubleSwipeInterval AS ScouterSetup_DoubleSwipeInterval, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKMaximumHours AS ScouterSetup_TKMaximumHours, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.ScouterSetup AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for TKDeviceEmployees. Its four arguments are ClusterCode,
        ''' DeviceNumber, PropertyCode and EmployeeNumber, with DeviceNumber placed before
        ''' PropertyCode. One entity is built per store row, so a device listed for many employees
        ''' yields one entity per pairing row.
        ''' </summary>
        Private Function GetView549() As KeyValuePair(Of String, String)
            ' Returns the query for BayanEntities.TKDeviceEmployees over the same-named store
            ' table. Its nested concatenation has the same depth as the other four-column views,
            ' so the closing run of parentheses has the same length as theirs.
            Return New KeyValuePair(Of String, String)("BayanEntities.TKDeviceEmployees", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing TKDeviceEmployees" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.TKDeviceEmployee](T1.TKDeviceEmployee_ClusterCode, T1.TKDeviceEmployee_DeviceNumber, T1.TKDeviceEmployee_PropertyCode, T1.TKDeviceEmployee_EmployeeNumber)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS TKDeviceEmployee_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceNumber AS TKDeviceEmployee_DeviceNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS TKDeviceEmployee_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.EmployeeNumber AS TKDeviceEmployee_EmployeeNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.TKDeviceEmployees AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for TKDevices, the widest entity here at 32 constructor arguments,
        ''' from ClusterCode through TKInterfaceID. DeviceNumber is second, LocationID fifth,
        ''' DeviceTypeCode sixth and DirectionCode seventh. These columns share names with the
        ''' TKDeviceTypes and TKDirections views, but this query joins neither; it reads only the
        ''' TKDevices table and passes the codes through as plain values.
        ''' </summary>
        Private Function GetView550() As KeyValuePair(Of String, String)
            ' This is the largest starting capacity in the class, set to fit a 32-column query. As
            ' in the other builders, a value that is too small costs only extra growth, not a
            ' wrong result.
            Dim viewText As New System.Text.StringBuilder(2716)
            ' Because the concatenation nests one level per literal, this expression nests far
            ' deeper than the others, and its closing run is the longest. When a column is
            ' inserted, its two CR LF characters and its literal each add an opening "(", and a
            ' matching ")" must be added to the final run, or the expression will not compile.
            viewText.Append((Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing TKDevices" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.TKDevice](T1.TKDevice_ClusterCode, T1.TKDevice_DeviceNumber, T1.TKDevice_DeviceName, T1.TKDevice_DeviceNameAlternate, T1.TKDevice_LocationID, T1.TKDevice_DeviceTypeCode, T1.TKDevice_DirectionCode, T1.TKDevice_RevDir1, T1.TKDevice_RevDir2, T1.TKDevice_RevDir3, T1.TKDevice_IPAddress, T1.TKDevice_TerminalNumber, T1.TKDevice_ForEntry, T1.TKDevice_ForAccess, T1.TKDevice_ForTK, T1.TKDevice_ForCafeteriaAccess, T1.TKDevice_UseLeaveKeys, T1.TKDevice_Active, T1.TKDevice_ExitDeviceNumber, T1.TKDevice_MessageTime, T1.TKDevice_LockOpenTime, T1.TKDevice_Magnetic, T1.TKDevice_ClockWait, T1.TKDevice_TotalRecordLength, T1.TKDevice_TKRecordPosition, T1.TKDevice_TKRecordLength, T1.TKDevice_TKCommonRecord, T1.TKDevice_TKDrive, T1.TKDevice_PrinterName, T1.TKDevice_UserName, T1.TKDevice_UserPassword, T1.TKDevice_TKInterfaceID)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS TKDevice_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceNumber AS TKDevice_DeviceNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceName AS TKDevice_DeviceName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceNameAlternate AS TKDevice_DeviceNameAlternate, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.LocationID AS TKDevice_LocationID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceTypeCode AS TKDevice_DeviceTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DirectionCode AS TKDevice_DirectionCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RevDir1 AS TKDevice_RevDir1, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RevDir2 AS TKDevice_RevDir2, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.RevDir3 AS TKDevice_RevDir3, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.IPAddress AS TKDevice_IPAddress, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TerminalNumber AS TKDevice_TerminalNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ForEntry AS TKDevice_ForEntry, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ForAccess AS TKDevice_ForAccess, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ForTK AS TKDevice_ForTK, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ForCafeteriaAccess AS TKDevice_ForCafeteriaAccess, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UseLeaveKeys AS TKDevice_UseLeaveKeys, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.Active AS TKDevice_Active, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ExitDeviceNumber AS TKDevice_ExitDeviceNumber, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.MessageTime AS TKDevice_MessageTime, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.LockOpenTime AS TKDevice_LockOpenTime, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.Magnetic AS TKDevice_Magnetic, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClockWait AS TKDevice_ClockWait, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TotalRecordLength AS TKDevice_TotalRecordLength, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKRecordPosition AS TKDevice_TKRecordPosition, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKRecordLength AS TKDevice_TKRecordLength, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKCommonRecord AS TKDevice_TKCommonRecord, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKDrive AS TKDevice_TKDrive, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PrinterName AS TKDevice_PrinterName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UserName AS TKDevice_UserName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.UserPassword AS TKDevice_UserPassword, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.TKInterfaceID AS TKDevice_TKInterfaceID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.TKDevices AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))))
            ' Pairs BayanEntities.TKDevices with the text built above; the FROM clause reads
            ' BayanModelStoreContainer.TKDevices. The builder is local and the string is built
            ' anew on each call, so changes to the query take effect through this method alone.
            Return New KeyValuePair(Of String, String)("BayanEntities.TKDevices", viewText.ToString)
        End Function
        ''' <summary>
        ''' Produces the view for TKDeviceTypes, with three arguments: ClusterCode, DeviceTypeCode
        ''' and DeviceTypeName. Unlike TKDirections it has no alternate-name column.
        ''' </summary>
        Private Function GetView551() As KeyValuePair(Of String, String)
            ' With only three columns, this view has the shortest nesting in the class, the same
            ' as TKLocationProperties. It still ends with the "True AS _from0" item and the T1
            ' alias, as every view here does.
            Return New KeyValuePair(Of String, String)("BayanEntities.TKDeviceTypes", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing TKDeviceTypes" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.TKDeviceType](T1.TKDeviceType_ClusterCode, T1.TKDeviceType_DeviceTypeCode, T1.TKDeviceType_DeviceTypeName)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS TKDeviceType_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceTypeCode AS TKDeviceType_DeviceTypeCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DeviceTypeName AS TKDeviceType_DeviceTypeName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.TKDeviceTypes AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1"))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for TKDirections, with four arguments: ClusterCode, DirectionCode,
        ''' DirectionName and DirectionNameAlternate. DirectionCode is the same column name that
        ''' TKDevices passes through, but no relation between the two is expressed in either query.
        ''' </summary>
        Private Function GetView552() As KeyValuePair(Of String, String)
            ' The key and the FROM clause both name TKDirections. The constructor type,
            ' BayanModel.TKDirection, is singular, following the same set-versus-type naming as
            ' the other views.
            Return New KeyValuePair(Of String, String)("BayanEntities.TKDirections", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing TKDirections" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.TKDirection](T1.TKDirection_ClusterCode, T1.TKDirection_DirectionCode, T1.TKDirection_DirectionName, T1.TKDirection_DirectionNameAlternate)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS TKDirection_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DirectionCode AS TKDirection_DirectionCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DirectionName AS TKDirection_DirectionName, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.DirectionNameAlternate AS TKDirection_DirectionNameAlternate, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.TKDirections AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1")))))))))))))))))))))))))))))))))
        End Function
        ''' <summary>
        ''' Produces the view for TKLocationProperties, with three arguments: ClusterCode,
        ''' LocationID and PropertyCode. Every row becomes one entity, so a location linked to
        ''' several properties yields one entity per linking row.
        ''' </summary>
        Private Function GetView553() As KeyValuePair(Of String, String)
            ' Returns the query for BayanEntities.TKLocationProperties over the same-named store
            ' table. This is the last view in the class. Like every other method here, it returns
            ' a fresh KeyValuePair on each call, and callers may request it in any order relative
            ' to the others.
            Return New KeyValuePair(Of String, String)("BayanEntities.TKLocationProperties", (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    SELECT VALUE -- Constructing TKLocationProperties" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        [BayanModel.TKLocationProperty](T1.TKLocationProperty_ClusterCode, T1.TKLocationProperty_LocationID, T1.TKLocationProperty_PropertyCode)" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("    FROM (" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        SELECT " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.ClusterCode AS TKLocationProperty_ClusterCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.LocationID AS TKLocationProperty_LocationID, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            T.PropertyCode AS TKLocationProperty_PropertyCode, " _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("            True AS _from0" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + ("        FROM BayanModelStoreContainer.TKLocationProperties AS T" _
                            + (Global.Microsoft.VisualBasic.ChrW(13) _
                            + (Global.Microsoft.VisualBasic.ChrW(10) _
                            + "    ) AS T1"))))))))))))))))))))))))))))))
        End Function

    End Class

End Namespace
