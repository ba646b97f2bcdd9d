' Supplies Entity Framework with prebuilt Entity SQL query views, one per conceptual entity set,
' so the mapping from the BayanModelStoreContainer store sets to the BayanEntities sets is given
' as fixed text. Each GetView function builds a KeyValuePair. Its key names a conceptual entity
' set. Its value is a query that reads every row of one store set and passes that row's columns,
' in order, to the matching BayanModel type constructor. The functions share no state and none
' calls another, so the order in which they are called does not matter.
Namespace Bayan.Entities.Edm_EntityMappingGeneratedViews
Partial Public NotInheritable Class ViewsForBaseEntitySetsF5C4664C52AED49F4F1B31B574BD7461839D49E3610718BD968BF3252F74B019
    Inherits System.Data.Mapping.EntityViewContainer

    ''' <summary>
    ''' Maps MonthlyPayrollTickets one to one onto the store set of the same name, with no filter or
    ''' join, so every stored row becomes one MonthlyPayrollTicket entity. The key must match the
    ''' entity set's container-qualified name exactly, because the key is what ties this query to
    ''' its set.
    ''' </summary>
    Private Function GetView504() As KeyValuePair(Of String, String)
        ' The text after "--" on the first query line is an Entity SQL comment that runs to the
        ' end of that line, so the type constructor has to stay on the line below it; joining the
        ' two lines would comment out the constructor. The ten constructor arguments are
        ' positional and must follow the entity's property order. Each must also match an alias in
        ' the inner SELECT: for example, T.OpenBalance is renamed MonthlyPayrollTicket_OpenBalance
        ' and read back as T1.MonthlyPayrollTicket_OpenBalance, the sixth argument.
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.MonthlyPayrollTickets", "
    SELECT VALUE -- Constructing MonthlyPayrollTickets
        [BayanModel.MonthlyPayrollTicket](T1.MonthlyPayrollTicket_ClusterCode, T1.MonthlyPayrollTicket_PropertyCode, T1.MonthlyPayrollTicket_PayMonth, T1.MonthlyPayrollTicket_EmployeeNumber, T1.MonthlyPayrollTicket_AgeGroupCode, T1.MonthlyPayrollTicket_OpenBalance, T1.MonthlyPayrollTicket_Added, T1.MonthlyPayrollTicket_Taken, T1.MonthlyPayrollTicket_Adjustment, T1.MonthlyPayrollTicket_CloseBalance)
    FROM (
        SELECT 
            T.ClusterCode AS MonthlyPayrollTicket_ClusterCode, 
            T.PropertyCode AS MonthlyPayrollTicket_PropertyCode, 
            T.PayMonth AS MonthlyPayrollTicket_PayMonth, 
            T.EmployeeNumber AS MonthlyPayrollTicket_EmployeeNumber, 
            T.AgeGroupCode AS MonthlyPayrollTicket_AgeGroupCode, 
            T.OpenBalance AS MonthlyPayrollTicket_OpenBalance, 
            T.Added AS MonthlyPayrollTicket_Added, 
            T.Taken AS MonthlyPayrollTicket_Taken, 
            T.Adjustment AS MonthlyPayrollTicket_Adjustment, 
            T.CloseBalance AS MonthlyPayrollTicket_CloseBalance, 
            True AS _from0
        FROM BayanModelStoreContainer.MonthlyPayrollTickets AS T
    ) AS T1")
        ' The line breaks and indentation inside the multi-line literal are part of the returned
        ' query. Entity SQL treats them as whitespace, except where a line break ends a "--"
        ' comment.
        Return result
    End Function

    ''' <summary>
    ''' The entity set name is plural, but the store set read is the singular WFRequestTypeSetup, so
    ''' renaming either side means editing the matching string here. The constructor takes
    ''' RequestTypeID second and PropertyCode third, unlike views such as MonthlyPayrollTickets,
    ''' because argument order follows this entity's own property order.
    ''' </summary>
    Private Function GetView505() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.WFRequestTypeSetups", "
    SELECT VALUE -- Constructing WFRequestTypeSetups
        [BayanModel.WFRequestTypeSetup](T1.WFRequestTypeSetup_ClusterCode, T1.WFRequestTypeSetup_RequestTypeID, T1.WFRequestTypeSetup_PropertyCode, T1.WFRequestTypeSetup_PostingRoleID, T1.WFRequestTypeSetup_SignalingRoleID)
    FROM (
        SELECT 
            T.ClusterCode AS WFRequestTypeSetup_ClusterCode, 
            T.RequestTypeID AS WFRequestTypeSetup_RequestTypeID, 
            T.PropertyCode AS WFRequestTypeSetup_PropertyCode, 
            T.PostingRoleID AS WFRequestTypeSetup_PostingRoleID, 
            T.SignalingRoleID AS WFRequestTypeSetup_SignalingRoleID, 
            True AS _from0
        FROM BayanModelStoreContainer.WFRequestTypeSetup AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Builds PermissionGroup entities from every row of the PermissionGroups store set. The seven
    ''' arguments run ClusterCode, PropertyCode and GroupID, then the name, alternate name, flags
    ''' and menu rights columns, each passed through with no conversion in the query.
    ''' </summary>
    Private Function GetView506() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.PermissionGroups", "
    SELECT VALUE -- Constructing PermissionGroups
        [BayanModel.PermissionGroup](T1.PermissionGroup_ClusterCode, T1.PermissionGroup_PropertyCode, T1.PermissionGroup_GroupID, T1.PermissionGroup_GroupName, T1.PermissionGroup_GroupNameAlternate, T1.PermissionGroup_GroupFlags, T1.PermissionGroup_GroupMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS PermissionGroup_ClusterCode, 
            T.PropertyCode AS PermissionGroup_PropertyCode, 
            T.GroupID AS PermissionGroup_GroupID, 
            T.GroupName AS PermissionGroup_GroupName, 
            T.GroupNameAlternate AS PermissionGroup_GroupNameAlternate, 
            T.GroupFlags AS PermissionGroup_GroupFlags, 
            T.GroupMenuRights AS PermissionGroup_GroupMenuRights, 
            True AS _from0
        FROM BayanModelStoreContainer.PermissionGroups AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Has the same single-table shape as the PermissionGroups view and carries GroupID, SystemCode
    ''' and DashboardSettings. It reads only PermissionGroupSystemSettings and makes no join to
    ''' PermissionGroups, so its rows are returned whether or not a matching group row exists.
    ''' </summary>
    Private Function GetView507() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.PermissionGroupSystemSettings", "
    SELECT VALUE -- Constructing PermissionGroupSystemSettings
        [BayanModel.PermissionGroupSystemSetting](T1.PermissionGroupSystemSetting_ClusterCode, T1.PermissionGroupSystemSetting_PropertyCode, T1.PermissionGroupSystemSetting_GroupID, T1.PermissionGroupSystemSetting_SystemCode, T1.PermissionGroupSystemSetting_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS PermissionGroupSystemSetting_ClusterCode, 
            T.PropertyCode AS PermissionGroupSystemSetting_PropertyCode, 
            T.GroupID AS PermissionGroupSystemSetting_GroupID, 
            T.SystemCode AS PermissionGroupSystemSetting_SystemCode, 
            T.DashboardSettings AS PermissionGroupSystemSetting_DashboardSettings, 
            True AS _from0
        FROM BayanModelStoreContainer.PermissionGroupSystemSettings AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Mirrors the PermissionGroupSystemSettings view column for column, except that RoleID takes
    ''' the place of GroupID as the third argument. A change to the shape of one of these two views
    ''' does not carry over to the other.
    ''' </summary>
    Private Function GetView508() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.RoleSystemSettings", "
    SELECT VALUE -- Constructing RoleSystemSettings
        [BayanModel.RoleSystemSetting](T1.RoleSystemSetting_ClusterCode, T1.RoleSystemSetting_PropertyCode, T1.RoleSystemSetting_RoleID, T1.RoleSystemSetting_SystemCode, T1.RoleSystemSetting_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS RoleSystemSetting_ClusterCode, 
            T.PropertyCode AS RoleSystemSetting_PropertyCode, 
            T.RoleID AS RoleSystemSetting_RoleID, 
            T.SystemCode AS RoleSystemSetting_SystemCode, 
            T.DashboardSettings AS RoleSystemSetting_DashboardSettings, 
            True AS _from0
        FROM BayanModelStoreContainer.RoleSystemSettings AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' UserID comes second and PropertyCode third here. The three salary flags, CanViewSalaries,
    ''' CanModifySalaries and CanAddSalaries, are the fifth to seventh arguments. Inserting a column
    ''' before them shifts their positions, so the change must be made in both the constructor list
    ''' and the inner SELECT.
    ''' </summary>
    Private Function GetView509() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserEmployeeTypes", "
    SELECT VALUE -- Constructing UserEmployeeTypes
        [BayanModel.UserEmployeeType](T1.UserEmployeeType_ClusterCode, T1.UserEmployeeType_UserID, T1.UserEmployeeType_PropertyCode, T1.UserEmployeeType_EmployeeTypeCode, T1.UserEmployeeType_CanViewSalaries, T1.UserEmployeeType_CanModifySalaries, T1.UserEmployeeType_CanAddSalaries)
    FROM (
        SELECT 
            T.ClusterCode AS UserEmployeeType_ClusterCode, 
            T.UserID AS UserEmployeeType_UserID, 
            T.PropertyCode AS UserEmployeeType_PropertyCode, 
            T.EmployeeTypeCode AS UserEmployeeType_EmployeeTypeCode, 
            T.CanViewSalaries AS UserEmployeeType_CanViewSalaries, 
            T.CanModifySalaries AS UserEmployeeType_CanModifySalaries, 
            T.CanAddSalaries AS UserEmployeeType_CanAddSalaries, 
            True AS _from0
        FROM BayanModelStoreContainer.UserEmployeeTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Has no PropertyCode column: the four arguments are ClusterCode, UserID, ChangeDate and
    ''' Password. They are copied as stored, so whatever form the Password column holds in the store
    ''' is what the entity receives.
    ''' </summary>
    Private Function GetView510() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserPasswords", "
    SELECT VALUE -- Constructing UserPasswords
        [BayanModel.UserPassword](T1.UserPassword_ClusterCode, T1.UserPassword_UserID, T1.UserPassword_ChangeDate, T1.UserPassword_Password)
    FROM (
        SELECT 
            T.ClusterCode AS UserPassword_ClusterCode, 
            T.UserID AS UserPassword_UserID, 
            T.ChangeDate AS UserPassword_ChangeDate, 
            T.Password AS UserPassword_Password, 
            True AS _from0
        FROM BayanModelStoreContainer.UserPasswords AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Projects UserProperties with GroupID, UserFlags and UserMenuRights as the fourth to sixth
    ''' arguments. It reads one store set with no filter, so every stored row is exposed.
    ''' </summary>
    Private Function GetView511() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserProperties", "
    SELECT VALUE -- Constructing UserProperties
        [BayanModel.UserProperty](T1.UserProperty_ClusterCode, T1.UserProperty_UserID, T1.UserProperty_PropertyCode, T1.UserProperty_GroupID, T1.UserProperty_UserFlags, T1.UserProperty_UserMenuRights)
    FROM (
        SELECT 
            T.ClusterCode AS UserProperty_ClusterCode, 
            T.UserID AS UserProperty_UserID, 
            T.PropertyCode AS UserProperty_PropertyCode, 
            T.GroupID AS UserProperty_GroupID, 
            T.UserFlags AS UserProperty_UserFlags, 
            T.UserMenuRights AS UserProperty_UserMenuRights, 
            True AS _from0
        FROM BayanModelStoreContainer.UserProperties AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' StartDate and EndDate are passed through as stored, and the query applies no date condition.
    ''' Rows outside any current period are therefore still returned, and any range check has to be
    ''' written into queries over the entity set.
    ''' </summary>
    Private Function GetView512() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserPropertyRoles", "
    SELECT VALUE -- Constructing UserPropertyRoles
        [BayanModel.UserPropertyRole](T1.UserPropertyRole_ClusterCode, T1.UserPropertyRole_UserID, T1.UserPropertyRole_PropertyCode, T1.UserPropertyRole_RoleID, T1.UserPropertyRole_StartDate, T1.UserPropertyRole_EndDate)
    FROM (
        SELECT 
            T.ClusterCode AS UserPropertyRole_ClusterCode, 
            T.UserID AS UserPropertyRole_UserID, 
            T.PropertyCode AS UserPropertyRole_PropertyCode, 
            T.RoleID AS UserPropertyRole_RoleID, 
            T.StartDate AS UserPropertyRole_StartDate, 
            T.EndDate AS UserPropertyRole_EndDate, 
            True AS _from0
        FROM BayanModelStoreContainer.UserPropertyRoles AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' The widest view in the class, with twenty-one constructor arguments running from ClusterCode
    ''' to EmployeeNumber, all read straight from the Users store set.
    ''' </summary>
    Private Function GetView513() As KeyValuePair(Of String, String)
        ' With twenty-one positional arguments a miscount is easy: Blocked is the fifteenth and
        ' PasswordRetriesCount the sixteenth. Adding a column means inserting both its alias in
        ' the inner SELECT and its T1 reference at the exact constructor position of the new
        ' property.
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.Users", "
    SELECT VALUE -- Constructing Users
        [BayanModel.User](T1.User_ClusterCode, T1.User_UserID, T1.User_UserName, T1.User_UserNameAlternate, T1.User_LoginName, T1.User_LoginPassword, T1.User_DefaultLanguageCode, T1.User_DefaultPropertyCode, T1.User_Active, T1.User_PasswordNeverExpires, T1.User_PasswordExpired, T1.User_PasswordLastChangeDate, T1.User_Signature, T1.User_DefaultUnitID, T1.User_Blocked, T1.User_PasswordRetriesCount, T1.User_LastFailedLogin, T1.User_Email, T1.User_ProfilePhoto, T1.User_LastLoginDate, T1.User_EmployeeNumber)
    FROM (
        SELECT 
            T.ClusterCode AS User_ClusterCode, 
            T.UserID AS User_UserID, 
            T.UserName AS User_UserName, 
            T.UserNameAlternate AS User_UserNameAlternate, 
            T.LoginName AS User_LoginName, 
            T.LoginPassword AS User_LoginPassword, 
            T.DefaultLanguageCode AS User_DefaultLanguageCode, 
            T.DefaultPropertyCode AS User_DefaultPropertyCode, 
            T.Active AS User_Active, 
            T.PasswordNeverExpires AS User_PasswordNeverExpires, 
            T.PasswordExpired AS User_PasswordExpired, 
            T.PasswordLastChangeDate AS User_PasswordLastChangeDate, 
            T.Signature AS User_Signature, 
            T.DefaultUnitID AS User_DefaultUnitID, 
            T.Blocked AS User_Blocked, 
            T.PasswordRetriesCount AS User_PasswordRetriesCount, 
            T.LastFailedLogin AS User_LastFailedLogin, 
            T.Email AS User_Email, 
            T.ProfilePhoto AS User_ProfilePhoto, 
            T.LastLoginDate AS User_LastLoginDate, 
            T.EmployeeNumber AS User_EmployeeNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.Users AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Unlike the group and role system setting views, this one has no PropertyCode column. Its
    ''' four arguments are ClusterCode, UserID, SystemCode and DashboardSettings.
    ''' </summary>
    Private Function GetView514() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserSystemSettings", "
    SELECT VALUE -- Constructing UserSystemSettings
        [BayanModel.UserSystemSetting](T1.UserSystemSetting_ClusterCode, T1.UserSystemSetting_UserID, T1.UserSystemSetting_SystemCode, T1.UserSystemSetting_DashboardSettings)
    FROM (
        SELECT 
            T.ClusterCode AS UserSystemSetting_ClusterCode, 
            T.UserID AS UserSystemSetting_UserID, 
            T.SystemCode AS UserSystemSetting_SystemCode, 
            T.DashboardSettings AS UserSystemSetting_DashboardSettings, 
            True AS _from0
        FROM BayanModelStoreContainer.UserSystemSettings AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Reads ClusterCode, UserID, PropertyCode and UnitID from UserUnits, turning each stored row
    ''' into one UserUnit entity.
    ''' </summary>
    Private Function GetView515() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.UserUnits", "
    SELECT VALUE -- Constructing UserUnits
        [BayanModel.UserUnit](T1.UserUnit_ClusterCode, T1.UserUnit_UserID, T1.UserUnit_PropertyCode, T1.UserUnit_UnitID)
    FROM (
        SELECT 
            T.ClusterCode AS UserUnit_ClusterCode, 
            T.UserID AS UserUnit_UserID, 
            T.PropertyCode AS UserUnit_PropertyCode, 
            T.UnitID AS UserUnit_UnitID, 
            True AS _from0
        FROM BayanModelStoreContainer.UserUnits AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' DeductionCode is passed as the sixth argument exactly as stored. The view joins no other
    ''' store set, so the value is not checked against anything here.
    ''' </summary>
    Private Function GetView516() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.LoanTypes", "
    SELECT VALUE -- Constructing LoanTypes
        [BayanModel.LoanType](T1.LoanType_ClusterCode, T1.LoanType_PropertyCode, T1.LoanType_LoanTypeID, T1.LoanType_LoanTypeName, T1.LoanType_LoanTypeNameAlternate, T1.LoanType_DeductionCode)
    FROM (
        SELECT 
            T.ClusterCode AS LoanType_ClusterCode, 
            T.PropertyCode AS LoanType_PropertyCode, 
            T.LoanTypeID AS LoanType_LoanTypeID, 
            T.LoanTypeName AS LoanType_LoanTypeName, 
            T.LoanTypeNameAlternate AS LoanType_LoanTypeNameAlternate, 
            T.DeductionCode AS LoanType_DeductionCode, 
            True AS _from0
        FROM BayanModelStoreContainer.LoanTypes AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Produces the PayrollSetups view in the same key-and-query form as the others, but assembles
    ''' the query text with a StringBuilder from short fixed pieces instead of using a single
    ''' literal.
    ''' </summary>
    Private Function GetView517() As KeyValuePair(Of String, String)
        ' This is only the builder's initial capacity; a StringBuilder grows when more text is
        ' appended, so the number affects allocation, not the resulting query.
        Dim sql As New System.Text.StringBuilder(2534)

        ' This piece begins with a line break and ends the "--" comment with its own line break.
        ' That keeps the constructor text in the following pieces on a fresh line, where it is not
        ' commented out.
        sql.Append("
    SELECT VALUE -- Constructing PayrollSetups
        [BayanModel.PayrollSet")
        ' The pieces break in the middle of identifiers, so they have to be read joined together.
        ' For example, "[BayanModel.PayrollSet" followed by "up](T1.PayrollSetup_ClusterCode, ..."
        ' gives [BayanModel.PayrollSetup](T1.PayrollSetup_ClusterCode, .... Make edits on the
        ' joined text, then split it again without dropping or doubling a character.
        sql.Append("up](T1.PayrollSetup_ClusterCode, T1.PayrollSetup_PropertyCode, T1.PayrollSetup_M")
        sql.Append("asterCurrencyCode, T1.PayrollSetup_MinimumWage, T1.PayrollSetup_RegularDaysPerOf")
        sql.Append("fDay, T1.PayrollSetup_TerminationBankBranchCode, T1.PayrollSetup_UseMutiCurrency")
        sql.Append(", T1.PayrollSetup_UseRetroactiveIncreases, T1.PayrollSetup_ApplyMidMonthIncrease")
        sql.Append("ToBasicSalary, T1.PayrollSetup_AllowChangingDailyRateinCasualSheet, T1.PayrollSe")
        sql.Append("tup_AllowFutureTerminationCalculation, T1.PayrollSetup_VacationAdvancePaymentLoa")
        sql.Append("nTypeID, T1.PayrollSetup_LoanSalaryMultiplier, T1.PayrollSetup_UseVacationAdvanc")
        sql.Append("ePayment, T1.PayrollSetup_AllowExportingBankPayrollList, T1.PayrollSetup_CashBan")
        sql.Append("kBranchCode, T1.PayrollSetup_CheckBankBranchCode, T1.PayrollSetup_DefaultPayslip")
        sql.Append("ReportID, T1.PayrollSetup_DefaultVacationAdvancePaymentReportID)
    FROM (
  ")
        ' The inner SELECT starts here. Each store column gets a PayrollSetup_ alias that the
        ' constructor list above must reference at the matching position. For example,
        ' T.MasterCurrencyC + ode becomes PayrollSetup_MasterCurrencyCode, which is read as the
        ' third argument.
        sql.Append("      SELECT 
            T.ClusterCode AS PayrollSetup_ClusterCode, 
        ")
        sql.Append("    T.PropertyCode AS PayrollSetup_PropertyCode, 
            T.MasterCurrencyC")
        sql.Append("ode AS PayrollSetup_MasterCurrencyCode, 
            T.MinimumWage AS PayrollSe")
        sql.Append("tup_MinimumWage, 
            T.RegularDaysPerOffDay AS PayrollSetup_RegularDay")
        sql.Append("sPerOffDay, 
            T.TerminationBankBranchCode AS PayrollSetup_Terminatio")
        sql.Append("nBankBranchCode, 
            T.UseMutiCurrency AS PayrollSetup_UseMutiCurrency")
        sql.Append(", 
            T.UseRetroactiveIncreases AS PayrollSetup_UseRetroactiveIncrease")
        sql.Append("s, 
            T.ApplyMidMonthIncreaseToBasicSalary AS PayrollSetup_ApplyMidMo")
        sql.Append("nthIncreaseToBasicSalary, 
            T.AllowChangingDailyRateinCasualSheet AS")
        sql.Append(" PayrollSetup_AllowChangingDailyRateinCasualSheet, 
            T.AllowFutureTe")
        sql.Append("rminationCalculation AS PayrollSetup_AllowFutureTerminationCalculation, 
      ")
        sql.Append("      T.VacationAdvancePaymentLoanTypeID AS PayrollSetup_VacationAdvancePaymentL")
        sql.Append("oanTypeID, 
            T.LoanSalaryMultiplier AS PayrollSetup_LoanSalaryMultip")
        sql.Append("lier, 
            T.UseVacationAdvancePayment AS PayrollSetup_UseVacationAdvan")
        sql.Append("cePayment, 
            T.AllowExportingBankPayrollList AS PayrollSetup_AllowEx")
        sql.Append("portingBankPayrollList, 
            T.CashBankBranchCode AS PayrollSetup_CashB")
        sql.Append("ankBranchCode, 
            T.CheckBankBranchCode AS PayrollSetup_CheckBankBran")
        sql.Append("chCode, 
            T.DefaultPayslipReportID AS PayrollSetup_DefaultPayslipRep")
        sql.Append("ortID, 
            T.DefaultVacationAdvancePaymentReportID AS PayrollSetup_Def")
        sql.Append("aultVacationAdvancePaymentReportID, 
            True AS _from0
        FROM B")
        ' The store set read is the singular PayrollSetup, split across two pieces as "FROM B" and
        ' "ayanModelStoreContainer.PayrollSetup". The key below uses the plural PayrollSetups.
        sql.Append("ayanModelStoreContainer.PayrollSetup AS T
    ) AS T1")

        ' ToString joins all the appended pieces, in order, into the single query string returned
        ' as the pair's value.
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.PayrollSetups", sql.ToString)
        Return result
    End Function

    ''' <summary>
    ''' Reads EmployeePrepayments with thirteen arguments. SuspensionID and WFRequestID are carried
    ''' as plain columns in tenth and eleventh place. No join is made to EmployeeSuspensions, so the
    ''' query does not check that a referenced suspension exists.
    ''' </summary>
    Private Function GetView518() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeePrepayments", "
    SELECT VALUE -- Constructing EmployeePrepayments
        [BayanModel.EmployeePrepayment](T1.EmployeePrepayment_ClusterCode, T1.EmployeePrepayment_PropertyCode, T1.EmployeePrepayment_PrepaymentID, T1.EmployeePrepayment_EmployeeNumber, T1.EmployeePrepayment_PayMonth, T1.EmployeePrepayment_VacationStartDate, T1.EmployeePrepayment_VacationEndDate, T1.EmployeePrepayment_ExpectedReturnDate, T1.EmployeePrepayment_ActualReturnDate, T1.EmployeePrepayment_SuspensionID, T1.EmployeePrepayment_WFRequestID, T1.EmployeePrepayment_Calculated, T1.EmployeePrepayment_PrepaymentAmount)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeePrepayment_ClusterCode, 
            T.PropertyCode AS EmployeePrepayment_PropertyCode, 
            T.PrepaymentID AS EmployeePrepayment_PrepaymentID, 
            T.EmployeeNumber AS EmployeePrepayment_EmployeeNumber, 
            T.PayMonth AS EmployeePrepayment_PayMonth, 
            T.VacationStartDate AS EmployeePrepayment_VacationStartDate, 
            T.VacationEndDate AS EmployeePrepayment_VacationEndDate, 
            T.ExpectedReturnDate AS EmployeePrepayment_ExpectedReturnDate, 
            T.ActualReturnDate AS EmployeePrepayment_ActualReturnDate, 
            T.SuspensionID AS EmployeePrepayment_SuspensionID, 
            T.WFRequestID AS EmployeePrepayment_WFRequestID, 
            T.Calculated AS EmployeePrepayment_Calculated, 
            T.PrepaymentAmount AS EmployeePrepayment_PrepaymentAmount, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeePrepayments AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' StartDate and EndDate come through unchanged, in that order, as the fifth and sixth
    ''' arguments. No filter is applied, so every stored suspension is returned whatever its dates.
    ''' </summary>
    Private Function GetView519() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeSuspensions", "
    SELECT VALUE -- Constructing EmployeeSuspensions
        [BayanModel.EmployeeSuspension](T1.EmployeeSuspension_ClusterCode, T1.EmployeeSuspension_PropertyCode, T1.EmployeeSuspension_SuspensionID, T1.EmployeeSuspension_EmployeeNumber, T1.EmployeeSuspension_StartDate, T1.EmployeeSuspension_EndDate)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeSuspension_ClusterCode, 
            T.PropertyCode AS EmployeeSuspension_PropertyCode, 
            T.SuspensionID AS EmployeeSuspension_SuspensionID, 
            T.EmployeeNumber AS EmployeeSuspension_EmployeeNumber, 
            T.StartDate AS EmployeeSuspension_StartDate, 
            T.EndDate AS EmployeeSuspension_EndDate, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeSuspensions AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' The entity set BankBranchesArrays reads the singular store set BankBranchesArray. SessionID
    ''' is the fourth argument, and no condition is applied to it, so rows for all sessions are
    ''' returned.
    ''' </summary>
    Private Function GetView520() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.BankBranchesArrays", "
    SELECT VALUE -- Constructing BankBranchesArrays
        [BayanModel.BankBranchesArray](T1.BankBranchesArray_ClusterCode, T1.BankBranchesArray_PropertyCode, T1.BankBranchesArray_BankBranchCode, T1.BankBranchesArray_SessionID)
    FROM (
        SELECT 
            T.ClusterCode AS BankBranchesArray_ClusterCode, 
            T.PropertyCode AS BankBranchesArray_PropertyCode, 
            T.BankBranchCode AS BankBranchesArray_BankBranchCode, 
            T.SessionID AS BankBranchesArray_SessionID, 
            True AS _from0
        FROM BayanModelStoreContainer.BankBranchesArray AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' ClusterCode is the last of three arguments here, after DependantTypeCode and SessionID. Its
    ''' position differs from views such as BankBranchesArrays and must not be moved to the front.
    ''' The store set read is again singular: DependantTypesArray.
    ''' </summary>
    Private Function GetView521() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.DependantTypesArrays", "
    SELECT VALUE -- Constructing DependantTypesArrays
        [BayanModel.DependantTypesArray](T1.DependantTypesArray_DependantTypeCode, T1.DependantTypesArray_SessionID, T1.DependantTypesArray_ClusterCode)
    FROM (
        SELECT 
            T.DependantTypeCode AS DependantTypesArray_DependantTypeCode, 
            T.SessionID AS DependantTypesArray_SessionID, 
            T.ClusterCode AS DependantTypesArray_ClusterCode, 
            True AS _from0
        FROM BayanModelStoreContainer.DependantTypesArray AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' ClusterCode and WarningID come before PropertyCode, following this entity's own property
    ''' order. All thirteen columns pass through as stored, including the document and its type,
    ''' RequestedByPropertyCode and RequestedByNumber.
    ''' </summary>
    Private Function GetView522() As KeyValuePair(Of String, String)
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeWarnings", "
    SELECT VALUE -- Constructing EmployeeWarnings
        [BayanModel.EmployeeWarning](T1.EmployeeWarning_ClusterCode, T1.EmployeeWarning_WarningID, T1.EmployeeWarning_PropertyCode, T1.EmployeeWarning_EmployeeNumber, T1.EmployeeWarning_WarningDate, T1.EmployeeWarning_WarningTypeCode, T1.EmployeeWarning_WarningReasonCode, T1.EmployeeWarning_WarningDocument, T1.EmployeeWarning_WarningDocumentType, T1.EmployeeWarning_WarningDescription, T1.EmployeeWarning_WFRequestID, T1.EmployeeWarning_RequestedByPropertyCode, T1.EmployeeWarning_RequestedByNumber)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeWarning_ClusterCode, 
            T.WarningID AS EmployeeWarning_WarningID, 
            T.PropertyCode AS EmployeeWarning_PropertyCode, 
            T.EmployeeNumber AS EmployeeWarning_EmployeeNumber, 
            T.WarningDate AS EmployeeWarning_WarningDate, 
            T.WarningTypeCode AS EmployeeWarning_WarningTypeCode, 
            T.WarningReasonCode AS EmployeeWarning_WarningReasonCode, 
            T.WarningDocument AS EmployeeWarning_WarningDocument, 
            T.WarningDocumentType AS EmployeeWarning_WarningDocumentType, 
            T.WarningDescription AS EmployeeWarning_WarningDescription, 
            T.WFRequestID AS EmployeeWarning_WFRequestID, 
            T.RequestedByPropertyCode AS EmployeeWarning_RequestedByPropertyCode, 
            T.RequestedByNumber AS EmployeeWarning_RequestedByNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeWarnings AS T
    ) AS T1")
        Return result
    End Function

    ''' <summary>
    ''' Follows the same layout as the EmployeeWarnings view minus WarningTypeCode, so it has twelve
    ''' arguments instead of thirteen. Nothing shared builds the two views, so keeping them in step
    ''' has to be done by hand.
    ''' </summary>
    Private Function GetView523() As KeyValuePair(Of String, String)
        ' For example, T.RecognitionReasonCode is aliased
        ' EmployeeRecognition_RecognitionReasonCode and read as the sixth argument, one position
        ' earlier than WarningReasonCode, which is seventh in the warning view.
        Dim result As New KeyValuePair(Of String, String)("BayanEntities.EmployeeRecognitions", "
    SELECT VALUE -- Constructing EmployeeRecognitions
        [BayanModel.EmployeeRecognition](T1.EmployeeRecognition_ClusterCode, T1.EmployeeRecognition_RecognitionID, T1.EmployeeRecognition_PropertyCode, T1.EmployeeRecognition_EmployeeNumber, T1.EmployeeRecognition_RecognitionDate, T1.EmployeeRecognition_RecognitionReasonCode, T1.EmployeeRecognition_RecognitionDocument, T1.EmployeeRecognition_RecognitionDocumentType, T1.EmployeeRecognition_RecognitionDescription, T1.EmployeeRecognition_WFRequestID, T1.EmployeeRecognition_RequestedByPropertyCode, T1.EmployeeRecognition_RequestedByNumber)
    FROM (
        SELECT 
            T.ClusterCode AS EmployeeRecognition_ClusterCode, 
            T.RecognitionID AS EmployeeRecognition_RecognitionID, 
            T.PropertyCode AS EmployeeRecognition_PropertyCode, 
            T.EmployeeNumber AS EmployeeRecognition_EmployeeNumber, 
            T.RecognitionDate AS EmployeeRecognition_RecognitionDate, 
            T.RecognitionReasonCode AS EmployeeRecognition_RecognitionReasonCode, 
            T.RecognitionDocument AS EmployeeRecognition_RecognitionDocument, 
            T.RecognitionDocumentType AS EmployeeRecognition_RecognitionDocumentType, 
            T.RecognitionDescription AS EmployeeRecognition_RecognitionDescription, 
            T.WFRequestID AS EmployeeRecognition_WFRequestID, 
            T.RequestedByPropertyCode AS EmployeeRecognition_RequestedByPropertyCode, 
            T.RequestedByNumber AS EmployeeRecognition_RequestedByNumber, 
            True AS _from0
        FROM BayanModelStoreContainer.EmployeeRecognitions AS T
    ) AS T1")
        Return result
    End Function
End Class
End Namespace
