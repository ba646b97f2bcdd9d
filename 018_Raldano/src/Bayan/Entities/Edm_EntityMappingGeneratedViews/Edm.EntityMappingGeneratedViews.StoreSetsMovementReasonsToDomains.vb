' Supplies Entity SQL mapping views for nineteen store-side entity sets of the BayanModel storage
' model, one private function for each of the numbers 121 through 139 in this part of the partial
' view container. Each function returns a key-value pair. The key is the store entity set name,
' qualified by BayanModelStoreContainer. The value is an Entity SQL query that reads the matching
' conceptual set in BayanEntities. Every query has the same two-level shape: an inner SELECT
' copies every row of one conceptual set, with no filter or join, and renames each property as the
' set name plus an underscore, and an outer SELECT VALUE passes those aliases by position into the
' store type constructor. The functions share no fields and depend on no call order, and each
' builds its text afresh on every call. Only the Imports of System.Text is needed, for the
' StringBuilder in GetView124.
Imports System.Text

Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews

    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits Global.System.Data.Mapping.EntityViewContainer

        ''' <summary>
        ''' Builds the view for the four-column MovementReasons store set. Each of the four
        ''' properties is copied straight across from the conceptual MovementReasons set and keeps
        ''' its name apart from the alias prefix.
        ''' </summary>
        Private Function GetView121() As KeyValuePair(Of String, String)
            ' The first argument is the store set key, and the rest of the statement is the query
            ' text. The text begins with vbCrLf, which Entity SQL reads as whitespace, so the line
            ' breaks and indentation inside the literal change only how the query looks. Because
            ' the inner SELECT has no WHERE clause, the view yields exactly one store row per
            ' conceptual row.
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.MovementReasons", _
                vbCrLf &
                "    SELECT VALUE -- Constructing MovementReasons" & vbCrLf &
                "        [BayanModel.Store.MovementReasons](T1.MovementReasons_ClusterCode, T1.MovementReasons_MovementReasonCode, T1.MovementReasons_MovementReasonName, T1.MovementReasons_MovementReasonNameAlternate)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MovementReasons_ClusterCode, " & vbCrLf &
                "            T.MovementReasonCode AS MovementReasons_MovementReasonCode, " & vbCrLf &
                "            T.MovementReasonName AS MovementReasons_MovementReasonName, " & vbCrLf &
                "            T.MovementReasonNameAlternate AS MovementReasons_MovementReasonNameAlternate, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MovementReasons AS T" & vbCrLf &
                "    ) AS T1")
            ' The pair is created once per call from constant text, so repeated calls give equal
            ' keys and equal query strings.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for PayrollMonths, the widest single-literal view in this file at 20
        ''' columns. Constructor arguments are matched by position, not by name. For example, the
        ''' fifth argument T1.PayrollMonths_LastDate comes from the fifth alias, T.LastDate. If two
        ''' date arguments such as FirstDate and LastDate swapped places and the two properties
        ''' shared a type, the query could still parse but would fill the wrong store columns.
        ''' </summary>
        Private Function GetView122() As KeyValuePair(Of String, String)
            ' When a column is added to or removed from the store type, two edits are needed: one
            ' in the constructor argument list and one alias line in the inner SELECT, each at the
            ' matching position. Otherwise the argument count or order no longer lines up with the
            ' store type.
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollMonths", _
                vbCrLf &
                "    SELECT VALUE -- Constructing PayrollMonths" & vbCrLf &
                "        [BayanModel.Store.PayrollMonths](T1.PayrollMonths_ClusterCode, T1.PayrollMonths_PropertyCode, T1.PayrollMonths_PayMonth, T1.PayrollMonths_FirstDate, T1.PayrollMonths_LastDate, T1.PayrollMonths_StartDate, T1.PayrollMonths_EndDate, T1.PayrollMonths_MonthCalendarDays, T1.PayrollMonths_MonthPayrollDays, T1.PayrollMonths_MonthVacationDays, T1.PayrollMonths_SCRate, T1.PayrollMonths_SCAmount, T1.PayrollMonths_LastTrialDate, T1.PayrollMonths_LastTrialBy, T1.PayrollMonths_Posted, T1.PayrollMonths_PostedOn, T1.PayrollMonths_PostedBy, T1.PayrollMonths_LastJVDate, T1.PayrollMonths_LastJVBy, T1.PayrollMonths_PayrollCalculated)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS PayrollMonths_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS PayrollMonths_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS PayrollMonths_PayMonth, " & vbCrLf &
                "            T.FirstDate AS PayrollMonths_FirstDate, " & vbCrLf &
                "            T.LastDate AS PayrollMonths_LastDate, " & vbCrLf &
                "            T.StartDate AS PayrollMonths_StartDate, " & vbCrLf &
                "            T.EndDate AS PayrollMonths_EndDate, " & vbCrLf &
                "            T.MonthCalendarDays AS PayrollMonths_MonthCalendarDays, " & vbCrLf &
                "            T.MonthPayrollDays AS PayrollMonths_MonthPayrollDays, " & vbCrLf &
                "            T.MonthVacationDays AS PayrollMonths_MonthVacationDays, " & vbCrLf &
                "            T.SCRate AS PayrollMonths_SCRate, " & vbCrLf &
                "            T.SCAmount AS PayrollMonths_SCAmount, " & vbCrLf &
                "            T.LastTrialDate AS PayrollMonths_LastTrialDate, " & vbCrLf &
                "            T.LastTrialBy AS PayrollMonths_LastTrialBy, " & vbCrLf &
                "            T.Posted AS PayrollMonths_Posted, " & vbCrLf &
                "            T.PostedOn AS PayrollMonths_PostedOn, " & vbCrLf &
                "            T.PostedBy AS PayrollMonths_PostedBy, " & vbCrLf &
                "            T.LastJVDate AS PayrollMonths_LastJVDate, " & vbCrLf &
                "            T.LastJVBy AS PayrollMonths_LastJVBy, " & vbCrLf &
                "            T.PayrollCalculated AS PayrollMonths_PayrollCalculated, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.PayrollMonths AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the store set name together with the full 20-column projection text.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the 18-column TKRecords set. LeaveLatencyCode comes last, after the
        ''' audit columns CreatedBy through LastModifiedOn. The constructor order follows the
        ''' declared property order of the store type rather than any grouping by meaning, so new
        ''' columns belong where the store type puts them.
        ''' </summary>
        Private Function GetView123() As KeyValuePair(Of String, String)
            ' The key and the source set share the name TKRecords here. Further down, several
            ' views pair a singular store set key with a plural conceptual set name, so neither
            ' name can be derived from the other.
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKRecords", _
                vbCrLf &
                "    SELECT VALUE -- Constructing TKRecords" & vbCrLf &
                "        [BayanModel.Store.TKRecords](T1.TKRecords_ClusterCode, T1.TKRecords_PropertyCode, T1.TKRecords_EmployeeNumber, T1.TKRecords_TransTypeCode, T1.TKRecords_StartDate, T1.TKRecords_EndDate, T1.TKRecords_HoursCount, T1.TKRecords_VacationTypeCode, T1.TKRecords_StartDeviceNumber, T1.TKRecords_EndDeviceNumber, T1.TKRecords_TKNotes, T1.TKRecords_Closed, T1.TKRecords_AutoClosed, T1.TKRecords_CreatedBy, T1.TKRecords_CreatedOn, T1.TKRecords_LastModifiedBy, T1.TKRecords_LastModifiedOn, T1.TKRecords_LeaveLatencyCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKRecords_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS TKRecords_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS TKRecords_EmployeeNumber, " & vbCrLf &
                "            T.TransTypeCode AS TKRecords_TransTypeCode, " & vbCrLf &
                "            T.StartDate AS TKRecords_StartDate, " & vbCrLf &
                "            T.EndDate AS TKRecords_EndDate, " & vbCrLf &
                "            T.HoursCount AS TKRecords_HoursCount, " & vbCrLf &
                "            T.VacationTypeCode AS TKRecords_VacationTypeCode, " & vbCrLf &
                "            T.StartDeviceNumber AS TKRecords_StartDeviceNumber, " & vbCrLf &
                "            T.EndDeviceNumber AS TKRecords_EndDeviceNumber, " & vbCrLf &
                "            T.TKNotes AS TKRecords_TKNotes, " & vbCrLf &
                "            T.Closed AS TKRecords_Closed, " & vbCrLf &
                "            T.AutoClosed AS TKRecords_AutoClosed, " & vbCrLf &
                "            T.CreatedBy AS TKRecords_CreatedBy, " & vbCrLf &
                "            T.CreatedOn AS TKRecords_CreatedOn, " & vbCrLf &
                "            T.LastModifiedBy AS TKRecords_LastModifiedBy, " & vbCrLf &
                "            T.LastModifiedOn AS TKRecords_LastModifiedOn, " & vbCrLf &
                "            T.LeaveLatencyCode AS TKRecords_LeaveLatencyCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TKRecords AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the 18-column TKRecords view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for TKDailySheet, the largest view in this file with 35 columns. Its
        ''' text is assembled from many short StringBuilder appends instead of one literal. The
        ''' result has the same two-level shape as the other views. The store key is the singular
        ''' TKDailySheet, while the source is the plural conceptual set BayanEntities.TKDailySheets.
        ''' </summary>
        Private Function GetView124() As KeyValuePair(Of String, String)
            ' The 3356 passed to the constructor is only an initial capacity in characters. If the
            ' final text is longer, StringBuilder grows on its own, so changing the query never
            ' requires changing this number for correctness.
            Dim sqlBuilder As StringBuilder = new StringBuilder(3356)
            ' The pieces are cut at fixed character points with no regard for word boundaries.
            ' Here "[BayanModel.Store.TKDai" and the next piece "lySheet](" join to form
            ' "[BayanModel.Store.TKDailySheet](". When renaming a column, edit both sides of a cut
            ' or merge the pieces, because a stray space or quote at a cut splits an identifier.
            sqlBuilder.Append(vbCrLf & "    SELECT VALUE -- Constructing TKDailySheet" & vbCrLf & "        [BayanModel.Store.TKDai")
            ' This piece and the following ones continue the constructor argument list. For
            ' example, "T1.TKDailySh" here joins with "eet_EmployeeNumber" on the next line to
            ' give the third argument.
            sqlBuilder.Append("lySheet](T1.TKDailySheet_ClusterCode, T1.TKDailySheet_PropertyCode, T1.TKDailySh")
            sqlBuilder.Append("eet_EmployeeNumber, T1.TKDailySheet_TKDate, T1.TKDailySheet_ShiftCode, T1.TKDail")
            sqlBuilder.Append("ySheet_VacationTypeCode, T1.TKDailySheet_ScheduledHours, T1.TKDailySheet_TKHours")
            sqlBuilder.Append(", T1.TKDailySheet_ApprovedHours, T1.TKDailySheet_ApprovedBy, T1.TKDailySheet_App")
            ' The argument list runs in store property order: OTHours and DeductedHours come
            ' first, then the two posting flags and their IDs (OTPosted, OTPostingID, Posted,
            ' TKPostingID). The inner aliases further down must follow the same order.
            sqlBuilder.Append("rovedOn, T1.TKDailySheet_OTHours, T1.TKDailySheet_DeductedHours, T1.TKDailySheet")
            sqlBuilder.Append("_OTPosted, T1.TKDailySheet_OTPostingID, T1.TKDailySheet_Posted, T1.TKDailySheet_")
            sqlBuilder.Append("TKPostingID, T1.TKDailySheet_LateArrivalHours, T1.TKDailySheet_SkipHours, T1.TKD")
            sqlBuilder.Append("ailySheet_EarlyDepartureHours, T1.TKDailySheet_EarlyArrivalHours, T1.TKDailyShee")
            ' Comments is the twenty-fourth argument and ScheduledVacationTypeCode the
            ' twenty-fifth. The cut after "T" joins with
            ' "1.TKDailySheet_ScheduledVacationTypeCode" on the next line.
            sqlBuilder.Append("t_ExtendedHours, T1.TKDailySheet_LateDepartureHours, T1.TKDailySheet_Comments, T")
            sqlBuilder.Append("1.TKDailySheet_ScheduledVacationTypeCode, T1.TKDailySheet_ExtraHours, T1.TKDaily")
            sqlBuilder.Append("Sheet_Approved, T1.TKDailySheet_ArrivalTime, T1.TKDailySheet_DepartureTime, T1.T")
            ' TotalLeaveHours, PreshiftHours and PostshiftHours are arguments 30 to 32. The cut
            ' inside "Post" + "shiftHours" must stay joined for argument 32 to resolve.
            sqlBuilder.Append("KDailySheet_TotalLeaveHours, T1.TKDailySheet_PreshiftHours, T1.TKDailySheet_Post")
            sqlBuilder.Append("shiftHours, T1.TKDailySheet_VacationAddedByHR, T1.TKDailySheet_LastModifiedBy, T")
            ' This piece closes the constructor argument list with the parenthesis after
            ' LastModifiedOn and then opens the inner FROM subquery. At this point the list holds
            ' exactly 35 arguments, and the 35 alias lines that follow must match them one for
            ' one.
            sqlBuilder.Append("1.TKDailySheet_LastModifiedOn)" & vbCrLf & "    FROM (" & vbCrLf & "        SELECT " & vbCrLf & "            T.Clust")
            ' The inner SELECT starts here. "T.Clust" from the previous piece and "erCode" here
            ' rebuild T.ClusterCode, aliased as TKDailySheet_ClusterCode, which is the first
            ' constructor argument.
            sqlBuilder.Append("erCode AS TKDailySheet_ClusterCode, " & vbCrLf & "            T.PropertyCode AS TKDailySheet")
            sqlBuilder.Append("_PropertyCode, " & vbCrLf & "            T.EmployeeNumber AS TKDailySheet_EmployeeNumber, " & vbCrLf)
            sqlBuilder.Append("            T.TKDate AS TKDailySheet_TKDate, " & vbCrLf & "            T.ShiftCode AS TKDail")
            sqlBuilder.Append("ySheet_ShiftCode, " & vbCrLf & "            T.VacationTypeCode AS TKDailySheet_VacationTypeC")
            ' The trailing ten spaces here and the two leading spaces on the next piece add up to
            ' the same twelve-space indent as the other alias lines. Cuts that fall inside
            ' whitespace affect only the layout of the text.
            sqlBuilder.Append("ode, " & vbCrLf & "            T.ScheduledHours AS TKDailySheet_ScheduledHours, " & vbCrLf & "          ")
            sqlBuilder.Append("  T.TKHours AS TKDailySheet_TKHours, " & vbCrLf & "            T.ApprovedHours AS TKDailyShe")
            sqlBuilder.Append("et_ApprovedHours, " & vbCrLf & "            T.ApprovedBy AS TKDailySheet_ApprovedBy, " & vbCrLf & "     ")
            sqlBuilder.Append("       T.ApprovedOn AS TKDailySheet_ApprovedOn, " & vbCrLf & "            T.OTHours AS TKDai")
            sqlBuilder.Append("lySheet_OTHours, " & vbCrLf & "            T.DeductedHours AS TKDailySheet_DeductedHours, " & vbCrLf)
            ' OTPosted and OTPostingID are aliased here in the same order as in the constructor
            ' list. The cut after "AS " joins with "TKDailySheet_OTPostingID" to complete the
            ' alias.
            sqlBuilder.Append("            T.OTPosted AS TKDailySheet_OTPosted, " & vbCrLf & "            T.OTPostingID AS ")
            sqlBuilder.Append("TKDailySheet_OTPostingID, " & vbCrLf & "            T.Posted AS TKDailySheet_Posted, " & vbCrLf & "     ")
            sqlBuilder.Append("       T.TKPostingID AS TKDailySheet_TKPostingID, " & vbCrLf & "            T.LateArrivalHou")
            sqlBuilder.Append("rs AS TKDailySheet_LateArrivalHours, " & vbCrLf & "            T.SkipHours AS TKDailySheet_S")
            ' The cut inside "EarlyDepartureHour" + "s" is one of several that split an alias
            ' name. The joined alias must match the constructor argument
            ' T1.TKDailySheet_EarlyDepartureHours exactly, or the outer query refers to a column
            ' that does not exist.
            sqlBuilder.Append("kipHours, " & vbCrLf & "            T.EarlyDepartureHours AS TKDailySheet_EarlyDepartureHour")
            sqlBuilder.Append("s, " & vbCrLf & "            T.EarlyArrivalHours AS TKDailySheet_EarlyArrivalHours, " & vbCrLf & "      ")
            sqlBuilder.Append("      T.ExtendedHours AS TKDailySheet_ExtendedHours, " & vbCrLf & "            T.LateDepartu")
            sqlBuilder.Append("reHours AS TKDailySheet_LateDepartureHours, " & vbCrLf & "            T.Comments AS TKDailyS")
            ' Comments and ScheduledVacationTypeCode keep the same relative order as in the
            ' constructor list. The alias name is again split across two pieces.
            sqlBuilder.Append("heet_Comments, " & vbCrLf & "            T.ScheduledVacationTypeCode AS TKDailySheet_Schedul")
            sqlBuilder.Append("edVacationTypeCode, " & vbCrLf & "            T.ExtraHours AS TKDailySheet_ExtraHours, " & vbCrLf & "   ")
            sqlBuilder.Append("         T.Approved AS TKDailySheet_Approved, " & vbCrLf & "            T.ArrivalTime AS TKD")
            sqlBuilder.Append("ailySheet_ArrivalTime, " & vbCrLf & "            T.DepartureTime AS TKDailySheet_DepartureTi")
            sqlBuilder.Append("me, " & vbCrLf & "            T.TotalLeaveHours AS TKDailySheet_TotalLeaveHours, " & vbCrLf & "         ")
            ' PreshiftHours and PostshiftHours are aliased as a pair. The cut falls just before "
            ' AS " on the next piece.
            sqlBuilder.Append("   T.PreshiftHours AS TKDailySheet_PreshiftHours, " & vbCrLf & "            T.PostshiftHours")
            sqlBuilder.Append(" AS TKDailySheet_PostshiftHours, " & vbCrLf & "            T.VacationAddedByHR AS TKDailyShe")
            sqlBuilder.Append("et_VacationAddedByHR, " & vbCrLf & "            T.LastModifiedBy AS TKDailySheet_LastModifie")
            sqlBuilder.Append("dBy, " & vbCrLf & "            T.LastModifiedOn AS TKDailySheet_LastModifiedOn, " & vbCrLf & "          ")
            ' The last piece adds the constant True column _from0 and then names the conceptual
            ' source set. _from0 is projected alongside the data but is not one of the constructor
            ' arguments, so it does not reach the constructed store row.
            sqlBuilder.Append("  True AS _from0" & vbCrLf & "        FROM BayanEntities.TKDailySheets AS T" & vbCrLf & "    ) AS T1")
            ' ToString is called once, after every append, to produce the complete query. Unlike
            ' the other functions, the key is paired with the text only at the end, but the pair
            ' has the same form as elsewhere.
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKDailySheet", sqlBuilder.ToString())
            ' Returns the 35-column TKDailySheet view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the view for the 11-column MonthlyLatencies set. LateArrivalHours,
        ''' EarlyDepartureHours, SkipHours and DeductedHours share their names with TKDailySheet
        ''' columns, but here they are read only from BayanEntities.MonthlyLatencies, and no other
        ''' set is consulted.
        ''' </summary>
        Private Function GetView125() As KeyValuePair(Of String, String)
            ' The approval trio ApprovedBy, ApprovedOn, Approved ends the argument list in that
            ' order, which differs from TKDailySheet, where Approved comes well after ApprovedBy
            ' and ApprovedOn.
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.MonthlyLatencies", _
                vbCrLf &
                "    SELECT VALUE -- Constructing MonthlyLatencies" & vbCrLf &
                "        [BayanModel.Store.MonthlyLatencies](T1.MonthlyLatencies_ClusterCode, T1.MonthlyLatencies_PropertyCode, T1.MonthlyLatencies_PayMonth, T1.MonthlyLatencies_EmployeeNumber, T1.MonthlyLatencies_LateArrivalHours, T1.MonthlyLatencies_EarlyDepartureHours, T1.MonthlyLatencies_SkipHours, T1.MonthlyLatencies_DeductedHours, T1.MonthlyLatencies_ApprovedBy, T1.MonthlyLatencies_ApprovedOn, T1.MonthlyLatencies_Approved)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS MonthlyLatencies_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS MonthlyLatencies_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS MonthlyLatencies_PayMonth, " & vbCrLf &
                "            T.EmployeeNumber AS MonthlyLatencies_EmployeeNumber, " & vbCrLf &
                "            T.LateArrivalHours AS MonthlyLatencies_LateArrivalHours, " & vbCrLf &
                "            T.EarlyDepartureHours AS MonthlyLatencies_EarlyDepartureHours, " & vbCrLf &
                "            T.SkipHours AS MonthlyLatencies_SkipHours, " & vbCrLf &
                "            T.DeductedHours AS MonthlyLatencies_DeductedHours, " & vbCrLf &
                "            T.ApprovedBy AS MonthlyLatencies_ApprovedBy, " & vbCrLf &
                "            T.ApprovedOn AS MonthlyLatencies_ApprovedOn, " & vbCrLf &
                "            T.Approved AS MonthlyLatencies_Approved, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.MonthlyLatencies AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the MonthlyLatencies view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the 7-column TKPostings view. TKPostingID is the second argument, ahead of
        ''' PropertyCode, so PropertyCode does not sit directly after ClusterCode here as it does in
        ''' most views of this file. Keep the order the store type declares.
        ''' </summary>
        Private Function GetView126() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.TKPostings", _
                vbCrLf &
                "    SELECT VALUE -- Constructing TKPostings" & vbCrLf &
                "        [BayanModel.Store.TKPostings](T1.TKPostings_ClusterCode, T1.TKPostings_TKPostingID, T1.TKPostings_TKPostingDescription, T1.TKPostings_PropertyCode, T1.TKPostings_PayMonth, T1.TKPostings_PostedBy, T1.TKPostings_PostedOn)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS TKPostings_ClusterCode, " & vbCrLf &
                "            T.TKPostingID AS TKPostings_TKPostingID, " & vbCrLf &
                "            T.TKPostingDescription AS TKPostings_TKPostingDescription, " & vbCrLf &
                "            T.PropertyCode AS TKPostings_PropertyCode, " & vbCrLf &
                "            T.PayMonth AS TKPostings_PayMonth, " & vbCrLf &
                "            T.PostedBy AS TKPostings_PostedBy, " & vbCrLf &
                "            T.PostedOn AS TKPostings_PostedOn, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.TKPostings AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the TKPostings view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the four-column SystemCollectionAdminUnits view. The order is ClusterCode,
        ''' CollectionID, PropertyCode, then the member key UnitID.
        ''' </summary>
        Private Function GetView127() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionAdminUnits", _
                vbCrLf &
                "    SELECT VALUE -- Constructing SystemCollectionAdminUnits" & vbCrLf &
                "        [BayanModel.Store.SystemCollectionAdminUnits](T1.SystemCollectionAdminUnits_ClusterCode, T1.SystemCollectionAdminUnits_CollectionID, T1.SystemCollectionAdminUnits_PropertyCode, T1.SystemCollectionAdminUnits_UnitID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS SystemCollectionAdminUnits_ClusterCode, " & vbCrLf &
                "            T.CollectionID AS SystemCollectionAdminUnits_CollectionID, " & vbCrLf &
                "            T.PropertyCode AS SystemCollectionAdminUnits_PropertyCode, " & vbCrLf &
                "            T.UnitID AS SystemCollectionAdminUnits_UnitID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.SystemCollectionAdminUnits AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the SystemCollectionAdminUnits view pair.
            Return result
        End Function

        ''' <summary>
        ''' Same four-column shape as the admin-unit collection view, with OccupationCode as the
        ''' member key. Only the set names and that last column differ.
        ''' </summary>
        Private Function GetView128() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionOccupations", _
                vbCrLf &
                "    SELECT VALUE -- Constructing SystemCollectionOccupations" & vbCrLf &
                "        [BayanModel.Store.SystemCollectionOccupations](T1.SystemCollectionOccupations_ClusterCode, T1.SystemCollectionOccupations_CollectionID, T1.SystemCollectionOccupations_PropertyCode, T1.SystemCollectionOccupations_OccupationCode)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS SystemCollectionOccupations_ClusterCode, " & vbCrLf &
                "            T.CollectionID AS SystemCollectionOccupations_CollectionID, " & vbCrLf &
                "            T.PropertyCode AS SystemCollectionOccupations_PropertyCode, " & vbCrLf &
                "            T.OccupationCode AS SystemCollectionOccupations_OccupationCode, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.SystemCollectionOccupations AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the SystemCollectionOccupations view pair.
            Return result
        End Function

        ''' <summary>
        ''' Same four-column collection shape again, with RoleID as the member key. An edit to the
        ''' shared leading columns would have to be made separately in each of these collection
        ''' views, because each holds its own literal.
        ''' </summary>
        Private Function GetView129() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionRoles", _
                vbCrLf &
                "    SELECT VALUE -- Constructing SystemCollectionRoles" & vbCrLf &
                "        [BayanModel.Store.SystemCollectionRoles](T1.SystemCollectionRoles_ClusterCode, T1.SystemCollectionRoles_CollectionID, T1.SystemCollectionRoles_PropertyCode, T1.SystemCollectionRoles_RoleID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS SystemCollectionRoles_ClusterCode, " & vbCrLf &
                "            T.CollectionID AS SystemCollectionRoles_CollectionID, " & vbCrLf &
                "            T.PropertyCode AS SystemCollectionRoles_PropertyCode, " & vbCrLf &
                "            T.RoleID AS SystemCollectionRoles_RoleID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.SystemCollectionRoles AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the SystemCollectionRoles view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the SystemCollectionWFRequestActors view. It has only three columns and no
        ''' PropertyCode: ClusterCode, CollectionID and ActorID, in that constructor order.
        ''' </summary>
        Private Function GetView130() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollectionWFRequestActors", _
                vbCrLf &
                "    SELECT VALUE -- Constructing SystemCollectionWFRequestActors" & vbCrLf &
                "        [BayanModel.Store.SystemCollectionWFRequestActors](T1.SystemCollectionWFRequestActors_ClusterCode, T1.SystemCollectionWFRequestActors_CollectionID, T1.SystemCollectionWFRequestActors_ActorID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS SystemCollectionWFRequestActors_ClusterCode, " & vbCrLf &
                "            T.CollectionID AS SystemCollectionWFRequestActors_CollectionID, " & vbCrLf &
                "            T.ActorID AS SystemCollectionWFRequestActors_ActorID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.SystemCollectionWFRequestActors AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the three-column actor collection view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the 13-column WFRequestEvents view. The From and To columns come in pairs
        ''' (property code, employee number, state code), and each pair must keep the From column
        ''' before the To column, or the positional constructor would swap the event's source and
        ''' target.
        ''' </summary>
        Private Function GetView131() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.WFRequestEvents", _
                vbCrLf &
                "    SELECT VALUE -- Constructing WFRequestEvents" & vbCrLf &
                "        [BayanModel.Store.WFRequestEvents](T1.WFRequestEvents_ClusterCode, T1.WFRequestEvents_EventID, T1.WFRequestEvents_PropertyCode, T1.WFRequestEvents_RequestID, T1.WFRequestEvents_EventTypeID, T1.WFRequestEvents_EventDate, T1.WFRequestEvents_FromPropertyCode, T1.WFRequestEvents_FromEmployeeNumber, T1.WFRequestEvents_ToPropertyCode, T1.WFRequestEvents_ToEmployeeNumber, T1.WFRequestEvents_FromStateCode, T1.WFRequestEvents_ToStateCode, T1.WFRequestEvents_SignatureNumber)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS WFRequestEvents_ClusterCode, " & vbCrLf &
                "            T.EventID AS WFRequestEvents_EventID, " & vbCrLf &
                "            T.PropertyCode AS WFRequestEvents_PropertyCode, " & vbCrLf &
                "            T.RequestID AS WFRequestEvents_RequestID, " & vbCrLf &
                "            T.EventTypeID AS WFRequestEvents_EventTypeID, " & vbCrLf &
                "            T.EventDate AS WFRequestEvents_EventDate, " & vbCrLf &
                "            T.FromPropertyCode AS WFRequestEvents_FromPropertyCode, " & vbCrLf &
                "            T.FromEmployeeNumber AS WFRequestEvents_FromEmployeeNumber, " & vbCrLf &
                "            T.ToPropertyCode AS WFRequestEvents_ToPropertyCode, " & vbCrLf &
                "            T.ToEmployeeNumber AS WFRequestEvents_ToEmployeeNumber, " & vbCrLf &
                "            T.FromStateCode AS WFRequestEvents_FromStateCode, " & vbCrLf &
                "            T.ToStateCode AS WFRequestEvents_ToStateCode, " & vbCrLf &
                "            T.SignatureNumber AS WFRequestEvents_SignatureNumber, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.WFRequestEvents AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the WFRequestEvents view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the five-column SystemCollections view. Like the actor collection view it has no
        ''' PropertyCode. CollectionTypeID is the last argument.
        ''' </summary>
        Private Function GetView132() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.SystemCollections", _
                vbCrLf &
                "    SELECT VALUE -- Constructing SystemCollections" & vbCrLf &
                "        [BayanModel.Store.SystemCollections](T1.SystemCollections_ClusterCode, T1.SystemCollections_CollectionID, T1.SystemCollections_CollectionName, T1.SystemCollections_CollectionNameAlternate, T1.SystemCollections_CollectionTypeID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS SystemCollections_ClusterCode, " & vbCrLf &
                "            T.CollectionID AS SystemCollections_CollectionID, " & vbCrLf &
                "            T.CollectionName AS SystemCollections_CollectionName, " & vbCrLf &
                "            T.CollectionNameAlternate AS SystemCollections_CollectionNameAlternate, " & vbCrLf &
                "            T.CollectionTypeID AS SystemCollections_CollectionTypeID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.SystemCollections AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the SystemCollections view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the AdminUnitsArray view. The store key is singular while the source conceptual
        ''' set is the plural AdminUnitsArrays. The four columns end with SessionID.
        ''' </summary>
        Private Function GetView133() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.AdminUnitsArray", _
                vbCrLf &
                "    SELECT VALUE -- Constructing AdminUnitsArray" & vbCrLf &
                "        [BayanModel.Store.AdminUnitsArray](T1.AdminUnitsArray_ClusterCode, T1.AdminUnitsArray_PropertyCode, T1.AdminUnitsArray_UnitID, T1.AdminUnitsArray_SessionID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS AdminUnitsArray_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS AdminUnitsArray_PropertyCode, " & vbCrLf &
                "            T.UnitID AS AdminUnitsArray_UnitID, " & vbCrLf &
                "            T.SessionID AS AdminUnitsArray_SessionID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.AdminUnitsArrays AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the AdminUnitsArray view pair.
            Return result
        End Function

        ''' <summary>
        ''' Same four-column array shape, keyed by EmployeeNumber. The source is the plural
        ''' conceptual set EmployeesArrays.
        ''' </summary>
        Private Function GetView134() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeesArray", _
                vbCrLf &
                "    SELECT VALUE -- Constructing EmployeesArray" & vbCrLf &
                "        [BayanModel.Store.EmployeesArray](T1.EmployeesArray_ClusterCode, T1.EmployeesArray_PropertyCode, T1.EmployeesArray_EmployeeNumber, T1.EmployeesArray_SessionID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeesArray_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeesArray_PropertyCode, " & vbCrLf &
                "            T.EmployeeNumber AS EmployeesArray_EmployeeNumber, " & vbCrLf &
                "            T.SessionID AS EmployeesArray_SessionID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeesArrays AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the EmployeesArray view pair.
            Return result
        End Function

        ''' <summary>
        ''' Same four-column array shape with EmployeeTypeCode. The store set EmployeeTypesArray
        ''' reads from the plural EmployeeTypesArrays.
        ''' </summary>
        Private Function GetView135() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeTypesArray", _
                vbCrLf &
                "    SELECT VALUE -- Constructing EmployeeTypesArray" & vbCrLf &
                "        [BayanModel.Store.EmployeeTypesArray](T1.EmployeeTypesArray_ClusterCode, T1.EmployeeTypesArray_PropertyCode, T1.EmployeeTypesArray_EmployeeTypeCode, T1.EmployeeTypesArray_SessionID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS EmployeeTypesArray_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS EmployeeTypesArray_PropertyCode, " & vbCrLf &
                "            T.EmployeeTypeCode AS EmployeeTypesArray_EmployeeTypeCode, " & vbCrLf &
                "            T.SessionID AS EmployeeTypesArray_SessionID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.EmployeeTypesArrays AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the EmployeeTypesArray view pair.
            Return result
        End Function

        ''' <summary>
        ''' Same four-column array shape with VacationTypeCode, read from the plural conceptual set
        ''' VacationTypesArrays.
        ''' </summary>
        Private Function GetView136() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.VacationTypesArray", _
                vbCrLf &
                "    SELECT VALUE -- Constructing VacationTypesArray" & vbCrLf &
                "        [BayanModel.Store.VacationTypesArray](T1.VacationTypesArray_ClusterCode, T1.VacationTypesArray_PropertyCode, T1.VacationTypesArray_VacationTypeCode, T1.VacationTypesArray_SessionID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS VacationTypesArray_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS VacationTypesArray_PropertyCode, " & vbCrLf &
                "            T.VacationTypeCode AS VacationTypesArray_VacationTypeCode, " & vbCrLf &
                "            T.SessionID AS VacationTypesArray_SessionID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.VacationTypesArrays AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the VacationTypesArray view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the six-column DiscrepancyRules view. DiscrepancyTypeID comes third, followed by
        ''' VacationTypeCode, DeductionCode and DefaultTolerance in constructor order.
        ''' </summary>
        Private Function GetView137() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.DiscrepancyRules", _
                vbCrLf &
                "    SELECT VALUE -- Constructing DiscrepancyRules" & vbCrLf &
                "        [BayanModel.Store.DiscrepancyRules](T1.DiscrepancyRules_ClusterCode, T1.DiscrepancyRules_PropertyCode, T1.DiscrepancyRules_DiscrepancyTypeID, T1.DiscrepancyRules_VacationTypeCode, T1.DiscrepancyRules_DeductionCode, T1.DiscrepancyRules_DefaultTolerance)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS DiscrepancyRules_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS DiscrepancyRules_PropertyCode, " & vbCrLf &
                "            T.DiscrepancyTypeID AS DiscrepancyRules_DiscrepancyTypeID, " & vbCrLf &
                "            T.VacationTypeCode AS DiscrepancyRules_VacationTypeCode, " & vbCrLf &
                "            T.DeductionCode AS DiscrepancyRules_DeductionCode, " & vbCrLf &
                "            T.DefaultTolerance AS DiscrepancyRules_DefaultTolerance, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.DiscrepancyRules AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the DiscrepancyRules view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the six-column ExtraHoursRules view. It shares ClusterCode, PropertyCode,
        ''' DiscrepancyTypeID and DefaultTolerance with the DiscrepancyRules view, and the
        ''' AddtoExtraHours and AddtoAttendanceHours columns are spelled exactly as the store type
        ''' names them.
        ''' </summary>
        Private Function GetView138() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.ExtraHoursRules", _
                vbCrLf &
                "    SELECT VALUE -- Constructing ExtraHoursRules" & vbCrLf &
                "        [BayanModel.Store.ExtraHoursRules](T1.ExtraHoursRules_ClusterCode, T1.ExtraHoursRules_PropertyCode, T1.ExtraHoursRules_DiscrepancyTypeID, T1.ExtraHoursRules_AddtoExtraHours, T1.ExtraHoursRules_AddtoAttendanceHours, T1.ExtraHoursRules_DefaultTolerance)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS ExtraHoursRules_ClusterCode, " & vbCrLf &
                "            T.PropertyCode AS ExtraHoursRules_PropertyCode, " & vbCrLf &
                "            T.DiscrepancyTypeID AS ExtraHoursRules_DiscrepancyTypeID, " & vbCrLf &
                "            T.AddtoExtraHours AS ExtraHoursRules_AddtoExtraHours, " & vbCrLf &
                "            T.AddtoAttendanceHours AS ExtraHoursRules_AddtoAttendanceHours, " & vbCrLf &
                "            T.DefaultTolerance AS ExtraHoursRules_DefaultTolerance, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.ExtraHoursRules AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the ExtraHoursRules view pair.
            Return result
        End Function

        ''' <summary>
        ''' Builds the six-column Domains view, the last in this file. It has no PropertyCode:
        ''' DomainID follows ClusterCode, and SystemCode and DesignationID close the argument list.
        ''' </summary>
        Private Function GetView139() As KeyValuePair(Of String, String)
            Dim result as New KeyValuePair(Of String, String)("BayanModelStoreContainer.Domains", _
                vbCrLf &
                "    SELECT VALUE -- Constructing Domains" & vbCrLf &
                "        [BayanModel.Store.Domains](T1.Domains_ClusterCode, T1.Domains_DomainID, T1.Domains_DomainName, T1.Domains_DomainNameAlternate, T1.Domains_SystemCode, T1.Domains_DesignationID)" & vbCrLf &
                "    FROM (" & vbCrLf &
                "        SELECT " & vbCrLf &
                "            T.ClusterCode AS Domains_ClusterCode, " & vbCrLf &
                "            T.DomainID AS Domains_DomainID, " & vbCrLf &
                "            T.DomainName AS Domains_DomainName, " & vbCrLf &
                "            T.DomainNameAlternate AS Domains_DomainNameAlternate, " & vbCrLf &
                "            T.SystemCode AS Domains_SystemCode, " & vbCrLf &
                "            T.DesignationID AS Domains_DesignationID, " & vbCrLf &
                "            True AS _from0" & vbCrLf &
                "        FROM BayanEntities.Domains AS T" & vbCrLf &
                "    ) AS T1")
            ' Returns the Domains view pair.
            Return result
        End Function
    End Class
End Namespace
