' Supplies Entity Framework mapping views, each a pair of a store entity set name and an Entity
' SQL query that rebuilds that store set's rows from the matching conceptual entity set in
' BayanEntities. The methods take no input, share no state and return a new KeyValuePair on every
' call, so they can be called in any order. Every query has the same two-level shape. An inner
' SELECT renames each entity property with a set-specific prefix and adds a constant _from0
' column. An outer SELECT VALUE then passes those renamed columns, by position, to the store type
' constructor. No view filters, joins or converts values, so each store row carries the entity's
' property values unchanged.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
    
    Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
        Inherits Global.System.Data.Mapping.EntityViewContainer
        
        ''' <summary>
        ''' Builds the view for the PayrollSetup store set, the widest shown here at 19 columns.
        ''' Unlike the other methods, it assembles the text through successive Append calls on a
        ''' StringBuilder instead of one concatenated expression. The result is still a single query
        ''' string with the same two-level shape.
        ''' </summary>
        Private Function GetView181() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' 2529 is only the builder's starting capacity. If the appended text is longer, the
            ' builder grows by itself, and if it is shorter the spare space goes unused. Editing
            ' the query therefore never needs this number changed for the result to be correct.
            Dim builder As Global.System.Text.StringBuilder = New Global.System.Text.StringBuilder(2529)
            ' Each Append that begins a new clause starts with ChrW(13) & ChrW(10), a carriage
            ' return and line feed. The break after "-- Constructing PayrollSetup" is required
            ' because Entity SQL treats everything after "--" to the end of the line as a comment.
            ' Without the next Append's leading break, the constructor call would fall inside that
            ' comment and the view would have no projection. SELECT VALUE yields the constructed
            ' store objects themselves rather than rows wrapping them.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing PayrollSetup")
            ' The bracketed name is the namespace-qualified store type, and its arguments bind by
            ' position, not by name. T1.PayrollSetup_ClusterCode feeds the type's first property,
            ' T1.PayrollSetup_PropertyCode its second, and so on through all 19. This piece
            ' deliberately ends mid-identifier at "T1.PayrollSe", which the next Append completes.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.PayrollSetup](T1.PayrollSetup_ClusterCode, T1.PayrollSetup_PropertyCode, T1.PayrollSetup_MasterCurrencyCode, T1.PayrollSetup_MinimumWage, T1.PayrollSe")
            ' There is no leading line break here because this text continues the same argument
            ' list. "T1.PayrollSe" plus "tup_RegularDaysPerOffDay" forms the single reference
            ' T1.PayrollSetup_RegularDaysPerOffDay, so any whitespace inserted at that join would
            ' split the identifier. The & _ joins inside this call cut names the same way, after
            ' "Appl", "Payme" and "Ca", and must stay gap-free too. The closing parenthesis after
            ' DefaultVacationAdvancePaymentReportID ends the list at argument 19.
            builder.Append("tup_RegularDaysPerOffDay, T1.PayrollSetup_TerminationBankBranchCode, T1.PayrollSetup_UseMutiCurrency, T1.PayrollSetup_UseRetroactiveIncreases, T1.PayrollSetup_Appl"& _ 
                    "yMidMonthIncreaseToBasicSalary, T1.PayrollSetup_AllowChangingDailyRateinCasualSheet, T1.PayrollSetup_AllowFutureTerminationCalculation, T1.PayrollSetup_VacationAdvancePayme"& _ 
                    "ntLoanTypeID, T1.PayrollSetup_LoanSalaryMultiplier, T1.PayrollSetup_UseVacationAdvancePayment, T1.PayrollSetup_AllowExportingBankPayrollList, T1.PayrollSetup_Ca"& _ 
                    "shBankBranchCode, T1.PayrollSetup_CheckBankBranchCode, T1.PayrollSetup_DefaultPayslipReportID, T1.PayrollSetup_DefaultVacationAdvancePaymentReportID)")
            ' Opens the derived table that the outer query calls T1. Its matching close and alias
            ' are appended near the end, so the two pieces must stay paired when clauses are added
            ' or removed.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (")
            ' This inner SELECT only renames, so its column order is free. The outer constructor
            ' reaches each column through its T1 alias, not through its position in this list, and
            ' only the constructor list has to follow the store type's property order.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT ")
            ' The PayrollSetup_ prefix gives every alias a name unique to this view. Each alias
            ' must be spelled exactly as its reference in the constructor list; renaming it here
            ' without the same change there leaves that reference unresolved. ClusterCode is the
            ' first constructor argument in every view in this class.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS PayrollSetup_ClusterCode, ")
            ' PropertyCode is constructor argument 2 in this view. That position is not fixed
            ' across the class: some views put an ID column between ClusterCode and PropertyCode,
            ' and some have no PropertyCode at all.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS PayrollSetup_PropertyCode, ")
            ' MasterCurrencyCode becomes constructor argument 3. Like every column in this list,
            ' it is a plain property reference, so the store value is exactly the entity's value,
            ' with no conversion or default applied by the view.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MasterCurrencyCode AS PayrollSetup_MasterCurrencyCode, ")
            ' MinimumWage is argument 4. The view applies no arithmetic, rounding or range check
            ' to it and passes through whatever the entity holds.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MinimumWage AS PayrollSetup_MinimumWage, ")
            ' RegularDaysPerOffDay, argument 5, is the reference that the constructor list
            ' completes across the Append boundary. Its alias here is written whole, so a text
            ' search for the full name finds it here but not in the constructor list.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RegularDaysPerOffDay AS PayrollSetup_RegularDaysPerOffDay, ")
            ' TerminationBankBranchCode is argument 6. It is separate from CashBankBranchCode and
            ' CheckBankBranchCode, arguments 16 and 17, and the view never merges or defaults the
            ' three branch codes into one another.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TerminationBankBranchCode AS PayrollSetup_TerminationBankBranchCode, ")
            ' UseMutiCurrency, argument 7, must match the conceptual property exactly as spelled.
            ' Its alias must also match the constructor reference, so changing the spelling here
            ' alone breaks the query.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UseMutiCurrency AS PayrollSetup_UseMutiCurrency, ")
            ' UseRetroactiveIncreases is argument 8. The view adds no casts, so whatever type the
            ' entity property has is the type handed to the store constructor.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UseRetroactiveIncreases AS PayrollSetup_UseRetroactiveIncreases, ")
            ' ApplyMidMonthIncreaseToBasicSalary is argument 9. In the constructor list its
            ' reference is cut after "Appl", while here it is whole.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ApplyMidMonthIncreaseToBasicSalary AS PayrollSetup_ApplyMidMonthIncreaseToBasicSalary, ")
            ' AllowChangingDailyRateinCasualSheet is argument 10 and is used exactly as it stands,
            ' including its lowercase "in". Alias and reference must keep the identical spelling.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.AllowChangingDailyRateinCasualSheet AS PayrollSetup_AllowChangingDailyRateinCasualSheet, ")
            ' AllowFutureTerminationCalculation is argument 11 and is copied unchanged from the
            ' entity to the store row.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.AllowFutureTerminationCalculation AS PayrollSetup_AllowFutureTerminationCalculation, ")
            ' VacationAdvancePaymentLoanTypeID is argument 12; its constructor reference is split
            ' after "Payme".
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.VacationAdvancePaymentLoanTypeID AS PayrollSetup_VacationAdvancePaymentLoanTypeID, ")
            ' LoanSalaryMultiplier is argument 13. The view passes it through as a value and
            ' performs no multiplication with it.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.LoanSalaryMultiplier AS PayrollSetup_LoanSalaryMultiplier, ")
            ' UseVacationAdvancePayment is argument 14. The view does not tie this flag to
            ' VacationAdvancePaymentLoanTypeID or DefaultVacationAdvancePaymentReportID. Each of
            ' the three is copied on its own, whatever the others hold.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UseVacationAdvancePayment AS PayrollSetup_UseVacationAdvancePayment, ")
            ' AllowExportingBankPayrollList is argument 15, a straight copy of the entity
            ' property.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.AllowExportingBankPayrollList AS PayrollSetup_AllowExportingBankPayrollList, ")
            ' CashBankBranchCode is argument 16; its constructor reference is split after "Ca".
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CashBankBranchCode AS PayrollSetup_CashBankBranchCode, ")
            ' CheckBankBranchCode is argument 17, placed between the cash branch code and the
            ' payslip report ID in constructor order.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.CheckBankBranchCode AS PayrollSetup_CheckBankBranchCode, ")
            ' DefaultPayslipReportID is argument 18. Its trailing comma is required because one
            ' more data column and _from0 follow.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DefaultPayslipReportID AS PayrollSetup_DefaultPayslipReportID, ")
            ' DefaultVacationAdvancePaymentReportID is argument 19, the last one the constructor
            ' receives. Its alias is split across a & _ join after "DefaultVacation". The trailing
            ' comma separates it from the constant _from0 column.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DefaultVacationAdvancePaymentReportID AS PayrollSetup_DefaultVacation"& _ 
                    "AdvancePaymentReportID, ")
            ' Adds a constant true column that the outer query never references, so it has no
            ' effect on the values of the constructed rows. As the last select item it has no
            ' trailing comma, so any column added after it needs a comma inserted here.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0")
            ' Reads the conceptual set BayanEntities.PayrollSetups (plural), while the key names
            ' the store set PayrollSetup (singular); each name must match its own container. With
            ' no WHERE clause, each entity yields exactly one row, and an empty set yields an
            ' empty result.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.PayrollSetups AS T")
            ' Closes the derived table and names it T1, the prefix that all 19 constructor
            ' arguments use. Renaming this alias means changing every one of those references.
            builder.Append(Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
            ' The key is the store entity set qualified by its container name. ToString turns the
            ' builder into the final query text, which is rebuilt on every call.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.PayrollSetup", builder.ToString)
        End Function
        
        ''' <summary>
        ''' Returns the view for the EmployeePrepayments store set as one concatenated string
        ''' expression. It copies 13 properties, from ClusterCode at position 1 to PrepaymentAmount
        ''' at position 13, with no filtering, so the text is identical on every call.
        ''' </summary>
        Private Function GetView182() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key and the conceptual source share the name EmployeePrepayments. The & _ joins
            ' cut identifiers at arbitrary points, such as "T1.EmployeePrepayments" +
            ' "_ClusterCode" and "PrepaymentAmou" + "nt". Any edit at a join must keep the halves
            ' adjacent with no added space. The line break after the "--" comment keeps the
            ' constructor call outside it. The constructor arguments follow the store type's
            ' property order: PayMonth 5th, SuspensionID 10th, WFRequestID 11th.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeePrepayments",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeePrepayments" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.EmployeePrepayments](T1.EmployeePrepayments"& _ 
                            "_ClusterCode, T1.EmployeePrepayments_PropertyCode, T1.EmployeePrepayments_PrepaymentID, T1.EmployeePrepayments_EmployeeNumber, T1.EmployeePrepayments_PayMonth"& _ 
                            ", T1.EmployeePrepayments_VacationStartDate, T1.EmployeePrepayments_VacationEndDate, T1.EmployeePrepayments_ExpectedReturnDate, T1.EmployeePrepayments_ActualRe"& _ 
                            "turnDate, T1.EmployeePrepayments_SuspensionID, T1.EmployeePrepayments_WFRequestID, T1.EmployeePrepayments_Calculated, T1.EmployeePrepayments_PrepaymentAmou"& _ 
                            "nt)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeePrepayments_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeePrepayments_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PrepaymentID AS EmployeePrepayments_PrepaymentID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeePrepayments_EmployeeNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PayMonth AS EmployeePrepayments_PayMonth, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.VacationStartDate AS EmployeePrepayments_VacationStartDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.VacationEndDate AS EmployeePrepayments_VacationEndDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExpectedReturnDate AS EmployeePrepayments_ExpectedReturnDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ActualReturnDate AS EmployeePrepayments_ActualReturnDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SuspensionID AS EmployeePrepayments_SuspensionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WFRequestID AS EmployeePrepayments_WFRequestID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.Calculated AS EmployeePrepayments_Calculated, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PrepaymentAmount AS EmployeePrepayments_PrepaymentAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.EmployeePrepayments AS T"& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the six-column view for the EmployeeSuspensions store set. Its constructor order
        ''' is ClusterCode, PropertyCode, SuspensionID, EmployeeNumber, StartDate, EndDate.
        ''' </summary>
        Private Function GetView183() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' One join here falls in layout rather than in a name. The piece ending
            ' "EmployeeSuspensions_ClusterCode," is followed by " " before the line break, which
            ' only adds a trailing space and does not change parsing. The StartDate reference, by
            ' contrast, is split as "StartD" + "ate". The store set and the conceptual set
            ' BayanEntities.EmployeeSuspensions share the same name.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeSuspensions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeSuspensions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.EmployeeSuspensions](T1.EmployeeSuspension"& _ 
                            "s_ClusterCode, T1.EmployeeSuspensions_PropertyCode, T1.EmployeeSuspensions_SuspensionID, T1.EmployeeSuspensions_EmployeeNumber, T1.EmployeeSuspensions_StartD"& _ 
                            "ate, T1.EmployeeSuspensions_EndDate)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeSuspensions_ClusterCode,"& _ 
                            " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeSuspensions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SuspensionID AS EmployeeSuspensions_SuspensionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeSuspensions_EmployeeNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.StartDate AS EmployeeSuspensions_StartDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EndDate AS EmployeeSuspensions_EndDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.EmployeeSuspensions AS T"& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the four-column view for the BankBranchesArray store set: ClusterCode,
        ''' PropertyCode, BankBranchCode and SessionID, in that constructor order.
        ''' </summary>
        Private Function GetView184() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key names the store set BankBranchesArray, while the FROM clause reads the
            ' conceptual set BankBranchesArrays with a trailing s. These are two different names,
            ' each matching its own container. The ClusterCode reference in the constructor is
            ' split as "ClusterC" + "ode".
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.BankBranchesArray",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing BankBranchesArray" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.BankBranchesArray](T1.BankBranchesArray_ClusterC"& _ 
                            "ode, T1.BankBranchesArray_PropertyCode, T1.BankBranchesArray_BankBranchCode, T1.BankBranchesArray_SessionID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS BankBranchesArray_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS BankBranchesArray_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.BankBranchCode AS BankBranchesArray_BankBranchCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SessionID AS BankBranchesArray_SessionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.BankBranchesArrays AS T" & _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the three-column view for the DependantTypesArray store set. It has no
        ''' PropertyCode, so constructor argument 2 is DependantTypeCode and argument 3 is
        ''' SessionID.
        ''' </summary>
        Private Function GetView185() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' As with the bank branch view, the store set is singular (DependantTypesArray) and
            ' the conceptual source is plural (DependantTypesArrays). The first constructor
            ' reference is split as "Cluste" + "rCode", so searches for the full alias miss it in
            ' the constructor list.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.DependantTypesArray",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing DependantTypesArray" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.DependantTypesArray](T1.DependantTypesArray_Cluste"& _ 
                            "rCode, T1.DependantTypesArray_DependantTypeCode, T1.DependantTypesArray_SessionID)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS DependantTypesArray_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantTypeCode AS DependantTypesArray_DependantTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SessionID AS DependantTypesArray_SessionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.DependantTypesArrays AS T"& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the 13-column view for the EmployeeWarnings store set. WarningID is constructor
        ''' argument 2 and PropertyCode argument 3. Moving PropertyCode up beside ClusterCode, as in
        ''' several other views, would feed each value into the wrong store property.
        ''' </summary>
        Private Function GetView186() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' WarningDocument and WarningDocumentType are separate arguments, 8 and 9, and are
            ' copied independently. WFRequestID is 11th, and RequestedByPropertyCode and
            ' RequestedByNumber close the list at 12 and 13. Identifier splits here include
            ' "EmployeeWarnings_ClusterCo" + "de", "EmployeeWarning" + "s_WarningTypeCode" and
            ' "EmployeeWarnings_" + "WarningDescription".
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeWarnings",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeWarnings" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.EmployeeWarnings](T1.EmployeeWarnings_ClusterCo"& _ 
                            "de, T1.EmployeeWarnings_WarningID, T1.EmployeeWarnings_PropertyCode, T1.EmployeeWarnings_EmployeeNumber, T1.EmployeeWarnings_WarningDate, T1.EmployeeWarning"& _ 
                            "s_WarningTypeCode, T1.EmployeeWarnings_WarningReasonCode, T1.EmployeeWarnings_WarningDocument, T1.EmployeeWarnings_WarningDocumentType, T1.EmployeeWarnings_"& _ 
                            "WarningDescription, T1.EmployeeWarnings_WFRequestID, T1.EmployeeWarnings_RequestedByPropertyCode, T1.EmployeeWarnings_RequestedByNumber)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeWarnings_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningID AS EmployeeWarnings_WarningID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeWarnings_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeWarnings_EmployeeNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningDate AS EmployeeWarnings_WarningDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningTypeCode AS EmployeeWarnings_WarningTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningReasonCode AS EmployeeWarnings_WarningReasonCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningDocument AS EmployeeWarnings_WarningDocument, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningDocumentType AS EmployeeWarnings_WarningDocumentType, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WarningDescription AS EmployeeWarnings_WarningDescription, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WFRequestID AS EmployeeWarnings_WFRequestID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequestedByPropertyCode AS EmployeeWarnings_RequestedByPropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequestedByNumber AS EmployeeWarnings_RequestedByNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.EmployeeWarnings AS T" & _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the 12-column view for the EmployeeRecognitions store set. Its layout matches
        ''' the warnings view without a type code: RecognitionID 2nd, PropertyCode 3rd,
        ''' RecognitionReasonCode 6th, RequestedByNumber 12th.
        ''' </summary>
        Private Function GetView187() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Constructor references are split as "EmployeeRecognitions_Cl" + "usterCode", as "T"
            ' + "1.EmployeeRecognitions_RecognitionDescription" (which cuts the alias T1 itself),
            ' and as "EmployeeRecognitions" + "_RequestedByNumber". The closing parenthesis that
            ' ends the argument list sits after that last split.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeRecognitions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeRecognitions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.EmployeeRecognitions](T1.EmployeeRecognitions_Cl"& _ 
                            "usterCode, T1.EmployeeRecognitions_RecognitionID, T1.EmployeeRecognitions_PropertyCode, T1.EmployeeRecognitions_EmployeeNumber, T1.EmployeeRecognitions_Reco"& _ 
                            "gnitionDate, T1.EmployeeRecognitions_RecognitionReasonCode, T1.EmployeeRecognitions_RecognitionDocument, T1.EmployeeRecognitions_RecognitionDocumentType, T"& _ 
                            "1.EmployeeRecognitions_RecognitionDescription, T1.EmployeeRecognitions_WFRequestID, T1.EmployeeRecognitions_RequestedByPropertyCode, T1.EmployeeRecognitions"& _ 
                            "_RequestedByNumber)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeRecognitions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionID AS EmployeeRecognitions_RecognitionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeRecognitions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeRecognitions_EmployeeNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionDate AS EmployeeRecognitions_RecognitionDate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionReasonCode AS EmployeeRecognitions_RecognitionReasonCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionDocument AS EmployeeRecognitions_RecognitionDocument, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionDocumentType AS EmployeeRecognitions_RecognitionDocumentType, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RecognitionDescription AS EmployeeRecognitions_RecognitionDescription, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.WFRequestID AS EmployeeRecognitions_WFRequestID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequestedByPropertyCode AS EmployeeRecognitions_RequestedByPropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RequestedByNumber AS EmployeeRecognitions_RequestedByNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.EmployeeRecognitions AS T" & _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the five-column view for the EmployeeIncomeTaxSpecialExemptions store set. In
        ''' constructor order, EmployeeNumber comes 3rd, before ExemptionID 4th and ExemptionAmount
        ''' 5th.
        ''' </summary>
        Private Function GetView188() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The store type name in the constructor is split as "EmployeeIncomeTaxSpec" +
            ' "ialExemptions". The conceptual set in the FROM clause is split as
            ' "EmployeeIncomeTaxSp" + "ecialExemptions". Only the key holds the name unbroken.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.EmployeeIncomeTaxSpecialExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing EmployeeIncomeTaxSpecialExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.EmployeeIncomeTaxSpec"& _ 
                            "ialExemptions](T1.EmployeeIncomeTaxSpecialExemptions_ClusterCode, T1.EmployeeIncomeTaxSpecialExemptions_PropertyCode, T1.EmployeeIncomeTaxSpecialExemptions_Em"& _ 
                            "ployeeNumber, T1.EmployeeIncomeTaxSpecialExemptions_ExemptionID, T1.EmployeeIncomeTaxSpecialExemptions_ExemptionAmount)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS EmployeeIncomeTaxSpecialExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS EmployeeIncomeTaxSpecialExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeNumber AS EmployeeIncomeTaxSpecialExemptions_EmployeeNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionID AS EmployeeIncomeTaxSpecialExemptions_ExemptionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionAmount AS EmployeeIncomeTaxSpecialExemptions_ExemptionAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.EmployeeIncomeTaxSp"& _ 
                            "ecialExemptions AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the four-column view for the IncomeTaxExemptionEmployeeTypes store set.
        ''' ExemptionTypeID is argument 2, ahead of PropertyCode at 3 and EmployeeTypeCode at 4.
        ''' </summary>
        Private Function GetView189() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The comma after the EmployeeTypeCode alias sits at the start of the next piece, ",
            ' ". It is the only separator between that column and _from0. In the constructor list,
            ' the space before "T1.IncomeTaxExemptionEmployeeTypes_EmployeeTypeCode" likewise
            ' begins its own piece.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxExemptionEmployeeTypes",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxExemptionEmployeeTypes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxExemptionEmploy"& _ 
                            "eeTypes](T1.IncomeTaxExemptionEmployeeTypes_ClusterCode, T1.IncomeTaxExemptionEmployeeTypes_ExemptionTypeID, T1.IncomeTaxExemptionEmployeeTypes_PropertyCode,"& _ 
                            " T1.IncomeTaxExemptionEmployeeTypes_EmployeeTypeCode)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxExemptionEmployeeTypes_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionTypeID AS IncomeTaxExemptionEmployeeTypes_ExemptionTypeID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxExemptionEmployeeTypes_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeTypeCode AS IncomeTaxExemptionEmployeeTypes_EmployeeTypeCode"& _ 
                            ", " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxExemptionEmployeeTypes AS T"& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the five-column view for the IncomeTaxExemptionTypes store set. It has no
        ''' PropertyCode: ClusterCode, ExemptionTypeID, ExemptionTypeName,
        ''' ExemptionTypeNameAlternate and ExemptionOrder, in that order.
        ''' </summary>
        Private Function GetView190() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The space before "AS T" opens its own piece after "FROM
            ' BayanEntities.IncomeTaxExemptionTypes". It is the only separator there, and dropping
            ' it would produce the single token IncomeTaxExemptionTypesAS.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxExemptionTypes",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxExemptionTypes" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxExemptionTypes](T1.IncomeTaxExemptionType"& _ 
                            "s_ClusterCode, T1.IncomeTaxExemptionTypes_ExemptionTypeID, T1.IncomeTaxExemptionTypes_ExemptionTypeName, T1.IncomeTaxExemptionTypes_ExemptionTypeNameAlterna"& _ 
                            "te, T1.IncomeTaxExemptionTypes_ExemptionOrder)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxExemptionTypes_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionTypeID AS IncomeTaxExemptionTypes_ExemptionTypeID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionTypeName AS IncomeTaxExemptionTypes_ExemptionTypeName, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionTypeNameAlternate AS IncomeTaxExemptionTypes_ExemptionTypeNameAlternate, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionOrder AS IncomeTaxExemptionTypes_ExemptionOrder, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxExemptionTypes"& _ 
                            " AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the 13-column view for the IncomeTaxFamilyExemptions store set. RuleNumber is
        ''' argument 3; IsStudent 7th, MaximumAge 9th and MaximumCount 10th sit among the code
        ''' columns. AllowanceCode at 12 precedes MaximumExemptionAmount at 13.
        ''' </summary>
        Private Function GetView191() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' A join splits the indentation before SELECT into "       " + " SELECT ", eight
            ' spaces in all. That is layout only. Name splits include the alias
            ' "DependantRelationC" + "ode" and the source set "IncomeTaxFamilyExemption" + "s AS
            ' T". ExemptionAmount and MaximumExemptionAmount are separate arguments, 11 and 13,
            ' both copied as stored.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxFamilyExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxFamilyExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxFamilyExemption"& _ 
                            "s](T1.IncomeTaxFamilyExemptions_ClusterCode, T1.IncomeTaxFamilyExemptions_PropertyCode, T1.IncomeTaxFamilyExemptions_RuleNumber, T1.IncomeTaxFamilyExemptions_M"& _ 
                            "aritalStateCode, T1.IncomeTaxFamilyExemptions_DependantRelationCode, T1.IncomeTaxFamilyExemptions_DependantTypeCode, T1.IncomeTaxFamilyExemptions_IsStudent, "& _ 
                            "T1.IncomeTaxFamilyExemptions_SchoolTypeCode, T1.IncomeTaxFamilyExemptions_MaximumAge, T1.IncomeTaxFamilyExemptions_MaximumCount, T1.IncomeTaxFamilyExemption"& _ 
                            "s_ExemptionAmount, T1.IncomeTaxFamilyExemptions_AllowanceCode, T1.IncomeTaxFamilyExemptions_MaximumExemptionAmount)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "       "& _ 
                            " SELECT " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxFamilyExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxFamilyExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS IncomeTaxFamilyExemptions_RuleNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaritalStateCode AS IncomeTaxFamilyExemptions_MaritalStateCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantRelationCode AS IncomeTaxFamilyExemptions_DependantRelationC"& _ 
                            "ode, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantTypeCode AS IncomeTaxFamilyExemptions_DependantTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.IsStudent AS IncomeTaxFamilyExemptions_IsStudent, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SchoolTypeCode AS IncomeTaxFamilyExemptions_SchoolTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumAge AS IncomeTaxFamilyExemptions_MaximumAge, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumCount AS IncomeTaxFamilyExemptions_MaximumCount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionAmount AS IncomeTaxFamilyExemptions_ExemptionAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.AllowanceCode AS IncomeTaxFamilyExemptions_AllowanceCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumExemptionAmount AS IncomeTaxFamilyExemptions_MaximumExemptionAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxFamilyExemption"& _ 
                            "s AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the six-column view for the IncomeTaxPersonalExemptions store set: ClusterCode,
        ''' PropertyCode, RuleNumber, MaritalStateCode, GenderCode, ExemptionAmount.
        ''' </summary>
        Private Function GetView192() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The MaritalStateCode reference is split as "IncomeTaxPersonalEx" +
            ' "emptions_MaritalStateCode". The source set is split as "IncomeTaxPersonalExemption"
            ' + "s AS T", where the space inside the second piece separates the name from AS.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxPersonalExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxPersonalExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxPersonalExemption"& _ 
                            "s](T1.IncomeTaxPersonalExemptions_ClusterCode, T1.IncomeTaxPersonalExemptions_PropertyCode, T1.IncomeTaxPersonalExemptions_RuleNumber, T1.IncomeTaxPersonalEx"& _ 
                            "emptions_MaritalStateCode, T1.IncomeTaxPersonalExemptions_GenderCode, T1.IncomeTaxPersonalExemptions_ExemptionAmount)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxPersonalExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxPersonalExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS IncomeTaxPersonalExemptions_RuleNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaritalStateCode AS IncomeTaxPersonalExemptions_MaritalStateCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.GenderCode AS IncomeTaxPersonalExemptions_GenderCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionAmount AS IncomeTaxPersonalExemptions_ExemptionAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxPersonalExemption"& _ 
                            "s AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the five-column view for the IncomeTaxSalaryExemptions store set: ClusterCode,
        ''' PropertyCode, RuleNumber, SalaryAmount, ExemptionPercent. The percent is passed through
        ''' as stored, with no scaling in the view.
        ''' </summary>
        Private Function GetView193() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The store type's closing bracket "]" begins its own piece, directly followed by the
            ' argument list. The source set name is followed by a separate " AS T" whose leading
            ' space is its only separator.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxSalaryExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxSalaryExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxSalaryExemptions"& _ 
                            "](T1.IncomeTaxSalaryExemptions_ClusterCode, T1.IncomeTaxSalaryExemptions_PropertyCode, T1.IncomeTaxSalaryExemptions_RuleNumber, T1.IncomeTaxSalaryExemptions_S"& _ 
                            "alaryAmount, T1.IncomeTaxSalaryExemptions_ExemptionPercent)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxSalaryExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxSalaryExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS IncomeTaxSalaryExemptions_RuleNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SalaryAmount AS IncomeTaxSalaryExemptions_SalaryAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionPercent AS IncomeTaxSalaryExemptions_ExemptionPercent, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxSalaryExemptions"& _ 
                            " AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the seven-column view for the IncomeTaxSlices store set. SliceNumber is argument
        ''' 3, followed by EmployeeTypeCode, PaymentDurationCode, SliceAmount, and TaxPercent last
        ''' at 7.
        ''' </summary>
        Private Function GetView194() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The alias T1 itself is split here, as "T" + "1.IncomeTaxSlices_SliceAmount". A space
            ' inserted at that join would turn the reference into two tokens and break the
            ' constructor call. The FROM clause keeps the set name IncomeTaxSlices whole.
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxSlices",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxSlices" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxSlices](T1.IncomeTaxSlices"& _ 
                            "_ClusterCode, T1.IncomeTaxSlices_PropertyCode, T1.IncomeTaxSlices_SliceNumber, T1.IncomeTaxSlices_EmployeeTypeCode, T1.IncomeTaxSlices_PaymentDurationCode, T"& _ 
                            "1.IncomeTaxSlices_SliceAmount, T1.IncomeTaxSlices_TaxPercent)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxSlices_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxSlices_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SliceNumber AS IncomeTaxSlices_SliceNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.EmployeeTypeCode AS IncomeTaxSlices_EmployeeTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PaymentDurationCode AS IncomeTaxSlices_PaymentDurationCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SliceAmount AS IncomeTaxSlices_SliceAmount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TaxPercent AS IncomeTaxSlices_TaxPercent, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxSlices AS T" & _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the six-column view for the IncomeTaxSpecialExemptions store set: ClusterCode,
        ''' PropertyCode, ExemptionID, ExemptionName, ExemptionNameAlternate,
        ''' MaximumExemptionAmount.
        ''' </summary>
        Private Function GetView195() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' In the inner list, two aliases are split, "ExemptionNameAl" + "ternate, " and
            ' "MaximumExemption" + "Amount, ", and each comma rides at the end of the second
            ' piece. The FROM set is split as "IncomeTaxSpecialExemption" + "s AS T".
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxSpecialExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxSpecialExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxSpecialExemptions"& _ 
                            "](T1.IncomeTaxSpecialExemptions_ClusterCode, T1.IncomeTaxSpecialExemptions_PropertyCode, T1.IncomeTaxSpecialExemptions_ExemptionID, T1.IncomeTaxSpecialExempti"& _ 
                            "ons_ExemptionName, T1.IncomeTaxSpecialExemptions_ExemptionNameAlternate, T1.IncomeTaxSpecialExemptions_MaximumExemptionAmount)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxSpecialExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxSpecialExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionID AS IncomeTaxSpecialExemptions_ExemptionID, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionName AS IncomeTaxSpecialExemptions_ExemptionName, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionNameAlternate AS IncomeTaxSpecialExemptions_ExemptionNameAl"& _ 
                            "ternate, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumExemptionAmount AS IncomeTaxSpecialExemptions_MaximumExemption"& _ 
                            "Amount, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxSpecialExemption"& _ 
                            "s AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the eight-column view for the SocialSecurityExemptions store set. RuleNumber
        ''' 3rd, AllowanceCode 4th, DependantRelationCode 5th, DependantTypeCode 6th, MaximumCount
        ''' 7th and MaximumExemptionAmount 8th follow ClusterCode and PropertyCode.
        ''' </summary>
        Private Function GetView196() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' Here the separating space sits at the end of "FROM
            ' BayanEntities.SocialSecurityExemptions ", and the next piece begins with "AS T".
            ' Other splits include "AllowanceCode" as "Allow" + "anceCode" and the alias
            ' "DependantRelationCo" + "de".
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.SocialSecurityExemptions",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing SocialSecurityExemptions" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.SocialSecurityExemptions]"& _ 
                            "(T1.SocialSecurityExemptions_ClusterCode, T1.SocialSecurityExemptions_PropertyCode, T1.SocialSecurityExemptions_RuleNumber, T1.SocialSecurityExemptions_Allow"& _ 
                            "anceCode, T1.SocialSecurityExemptions_DependantRelationCode, T1.SocialSecurityExemptions_DependantTypeCode, T1.SocialSecurityExemptions_MaximumCount, T1.So"& _ 
                            "cialSecurityExemptions_MaximumExemptionAmount)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS SocialSecurityExemptions_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS SocialSecurityExemptions_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.RuleNumber AS SocialSecurityExemptions_RuleNumber, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.AllowanceCode AS SocialSecurityExemptions_AllowanceCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantRelationCode AS SocialSecurityExemptions_DependantRelationCo"& _ 
                            "de, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.DependantTypeCode AS SocialSecurityExemptions_DependantTypeCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumCount AS SocialSecurityExemptions_MaximumCount, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.MaximumExemptionAmount AS SocialSecurityExemptions_MaximumExemption"& _ 
                            "Amount, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.SocialSecurityExemptions "& _ 
                            "AS T" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
        ''' <summary>
        ''' Returns the seven-column view for the IncomeTaxSetup store set: ClusterCode,
        ''' PropertyCode, UseIncomeTax, ExemptionsBasedOnPaidDays,
        ''' SplitDependantExemptionBetweenSpouses, UseIncrementalCalculation, TaxRoundingDecimals.
        ''' The view copies each value as stored.
        ''' </summary>
        Private Function GetView197() As Global.System.Collections.Generic.KeyValuePair(Of String, String)
            ' The key names the store set IncomeTaxSetup, while the source is the plural
            ' conceptual set IncomeTaxSetups. SplitDependantExemptionBetweenSpouses is split after
            ' "SplitDependantEx" in both the constructor list and its alias. The comma after the
            ' ExemptionsBasedOnPaidDays alias starts the next piece, ", ".
            Return New Global.System.Collections.Generic.KeyValuePair(Of String, String)("BayanModelStoreContainer.IncomeTaxSetup",  _
                    "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    SELECT VALUE -- Constructing IncomeTaxSetup" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        [BayanModel.Store.IncomeTaxSetup](T1.IncomeTaxSetup_"& _ 
                            "ClusterCode, T1.IncomeTaxSetup_PropertyCode, T1.IncomeTaxSetup_UseIncomeTax, T1.IncomeTaxSetup_ExemptionsBasedOnPaidDays, T1.IncomeTaxSetup_SplitDependantEx"& _ 
                            "emptionBetweenSpouses, T1.IncomeTaxSetup_UseIncrementalCalculation, T1.IncomeTaxSetup_TaxRoundingDecimals)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    FROM (" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        SELECT "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ClusterCode AS IncomeTaxSetup_ClusterCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.PropertyCode AS IncomeTaxSetup_PropertyCode, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UseIncomeTax AS IncomeTaxSetup_UseIncomeTax, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.ExemptionsBasedOnPaidDays AS IncomeTaxSetup_ExemptionsBasedOnPaidDays"& _ 
                            ", " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.SplitDependantExemptionBetweenSpouses AS IncomeTaxSetup_SplitDependantEx"& _ 
                            "emptionBetweenSpouses, " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.UseIncrementalCalculation AS IncomeTaxSetup_UseIncrementalCalculation, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            T.TaxRoundingDecimals AS IncomeTaxSetup_TaxRoundingDecimals, "& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "            True AS _from0" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "        FROM BayanEntities.IncomeTaxSetups AS T"& _ 
                            "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    ) AS T1")
        End Function
        
    End Class
    
End Namespace
