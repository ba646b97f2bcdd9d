Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "HR"

        ''' <summary>
        ''' Returns Nothing when no warning type matches. If several rows share the key,
        ''' FirstOrDefault takes whichever one the source yields first, because no order is given.
        ''' </summary>
        Public Function GetWarningType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningTypeCode As String) As WarningType Implements IST.GetWarningType
            Return Records(Of WarningType)().FirstOrDefault(Function(W) W.ClusterCode = ClusterCode AndAlso W.PropertyCode = PropertyCode AndAlso W.WarningTypeCode = WarningTypeCode)
        End Function

        Public Function GetWarningReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal WarningReasonCode As String) As WarningReason Implements IST.GetWarningReason
            ' Uses the same cluster, property and code key as GetWarningType, but on warning
            ' reasons. Callers must handle a Nothing result for an unknown code.
            Return Records(Of WarningReason)().FirstOrDefault(Function(W) W.ClusterCode = ClusterCode AndAlso W.PropertyCode = PropertyCode AndAlso W.WarningReasonCode = WarningReasonCode)
        End Function

        Public Function GetOfficialDocumentTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of OfficialDocumentType) Implements IST.GetOfficialDocumentTypes
            ' Returns a deferred query, not a list. Nothing runs until the caller enumerates it,
            ' so the caller can add filters or ordering that become part of the same query. No
            ' order is applied here.
            Return Records(Of OfficialDocumentType)().Where(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode)
        End Function

        Public Function GetOfficialDocumentType(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OfficialDocumnetTypeCode As Integer) As OfficialDocumentType Implements IST.GetOfficialDocumentType
            ' The document type code is an Integer here, unlike the string codes of the other
            ' single-row lookups, and it is compared to DocumentTypeCode. The result is Nothing
            ' when no row matches.
            Return Records(Of OfficialDocumentType)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.PropertyCode = PropertyCode AndAlso D.DocumentTypeCode = OfficialDocumnetTypeCode)
        End Function

        Public Function GetEmploymentCheckList(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmploymentCheckList) Implements IST.GetEmploymentCheckList
            ' Sorted by CLCode, so the checklist comes back in code order. The result is still a
            ' query, and a later OrderBy by the caller becomes the main sort instead of refining
            ' this one.
            Return Records(Of EmploymentCheckList)().Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode).OrderBy(Function(C) C.CLCode)
        End Function

        Public Function GetTerminationReasons(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of TerminationReason) Implements IST.GetTerminationReasons
            ' Returns every termination reason of the property, unordered. GetTerminationReason
            ' fetches a single one of these by its code.
            Return Records(Of TerminationReason)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
        End Function

        Public Function GetMovementTypes(ByVal ClusterCode As String) As IQueryable(Of MovementType) Implements IST.GetMovementTypes
            ' Movement types are keyed by cluster only, so no property code is taken and every
            ' property of the cluster gets the same list.
            Return Records(Of MovementType)().Where(Function(M) M.ClusterCode = ClusterCode)
        End Function

        Public Function GetMovementType(ByVal ClusterCode As String, ByVal TypeID As Integer) As MovementType Implements IST.GetMovementType
            ' Matches the numeric MovementTypeID within the cluster. An unknown ID gives Nothing.
            Return Records(Of MovementType)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.MovementTypeID = TypeID)
        End Function

#End Region

#Region "Miscellaneous"

        Public Function GetPublicHolidays(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PublicHoliday) Implements IST.GetPublicHolidays
            ' The query has no date filter and no order, so every stored holiday of the property
            ' is returned, whatever its year.
            Return Records(Of PublicHoliday)().Where(Function(H) H.ClusterCode = ClusterCode AndAlso H.PropertyCode = PropertyCode)
        End Function

        Public Function GetTerminationReason(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TerminationReasonCode As String) As TerminationReason Implements IST.GetTerminationReason
            ' Single-row counterpart of GetTerminationReasons, keyed additionally by
            ' TerminationReasonCode. Nothing when the code is missing.
            Return Records(Of TerminationReason)().FirstOrDefault(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode AndAlso R.TerminationReasonCode = TerminationReasonCode)
        End Function

        Public Function GetMainSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As MainSetup Implements IST.GetMainSetup
            ' At most one main setup row per property is read. When none exists the result is
            ' Nothing, which GetFakePayrollMonth treats as no cut-off day, no auto-adjust flag and
            ' no month days mode.
            Return Records(Of MainSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetPropertyCurrencies(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyCurrency) Implements IST.GetPropertyCurrencies
            ' Returns the currencies of the property as an unordered query. GetPropertyCurrency
            ' picks one of them by code.
            Return Records(Of PropertyCurrency)().Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode)
        End Function

        Public Function GetPropertyCurrency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal CurrencyCode As String) As PropertyCurrency Implements IST.GetPropertyCurrency
            ' GetExchangeRateByMonth falls back to the ExchangeRate of this row when no monthly
            ' rate is stored for the pay month. A Nothing result there leads to a rate of 1.
            Return Records(Of PropertyCurrency)().FirstOrDefault(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.CurrencyCode = CurrencyCode)
        End Function

        Public Function GetBOSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As BOSetup Implements IST.GetBOSetup
            ' GetBOMainSetupView reads this row and passes a Nothing result on as a Nothing view.
            Return Records(Of BOSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The back office setup of the property as its view; Nothing when the property has none.
        ''' The stored T-codes are a comma-separated list.
        ''' </summary>
        Public Function GetBOMainSetupView(ByVal ClusterCode As String, ByVal PropertyCode As String) As Views.Setup.BackOffice.Main Implements IST.GetBOMainSetupView
            Dim Setup As BOSetup = GetBOSetup(ClusterCode, PropertyCode)
            If Setup Is Nothing Then Return Nothing
            ' TCodes is split on commas, each piece is trimmed, and empty pieces are dropped.
            ' Example: " T1, ,T2 " gives T1 and T2. A Nothing TCodes value becomes an empty string
            ' first, so the list is empty rather than Nothing.
            Return New Views.Setup.BackOffice.Main With {.ClusterCode = Setup.ClusterCode,
                                                        .PropertyCode = Setup.PropertyCode,
                                                        .BOSystemCode = Setup.BOSystemCode,
                                                        .BOSystemPath = Setup.BOSystemPath,
                                                        .TCodes = If(Setup.TCodes, "").Split(","c).Select(Function(C) C.Trim).Where(Function(C) C <> "").ToList,
                                                        .GenerateVouchersByEmployeeType = Setup.GenerateVouchersByEmployeeType,
                                                        .ExcludeTerminatedEmployeesFromPayrollVoucher = Setup.ExcludeTerminatedEmployeesFromPayrollVoucher,
                                                        .ExportWorkingHoursInPayrollVoucher = Setup.ExportWorkingHoursInPayrollVoucher}
        End Function

        Public Function GetBOVoucherTypeSetup(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VoucherTypeCode As String) As BOVoucherTypeSetup Implements IST.GetBOVoucherTypeSetup
            ' A voucher type setup is keyed by cluster, property and VoucherTypeCode. Nothing when
            ' the property has no setup for that voucher type.
            Return Records(Of BOVoucherTypeSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode AndAlso S.VoucherTypeCode = VoucherTypeCode)
        End Function

        Public Function GetBODueSalaryMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODueSalaryMapping) Implements IST.GetBODueSalaryMappings
            ' Like the other back office mapping getters below, this returns every mapping row of
            ' the property as an unordered deferred query.
            Return Records(Of BODueSalaryMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode)
        End Function

        Public Function GetBODeductionMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BODeductionMapping) Implements IST.GetBODeductionMappings
            ' Deduction mappings are filtered by cluster and property only.
            Return Records(Of BODeductionMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode)
        End Function

        Public Function GetBOVacationTypeMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOVacationTypeMapping) Implements IST.GetBOVacationTypeMappings
            ' Vacation type mappings are filtered by cluster and property only, in no particular
            ' order.
            Return Records(Of BOVacationTypeMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode)
        End Function

        Public Function GetPropertyAllowances(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of PropertyAllowance) Implements IST.GetPropertyAllowances
            ' Returns the allowances of the property with no order. The caller enumerates or
            ' narrows the query.
            Return Records(Of PropertyAllowance)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode)
        End Function

        Public Function GetBOStatisticMappings(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VouchTypeCode As String) As IQueryable(Of BOStatisticMapping) Implements IST.GetBOStatisticMappings
            ' Statistic mappings are narrower than the other mapping getters: they are also
            ' filtered by VouchTypeCode, so one call returns the mappings of a single voucher
            ' type.
            Return Records(Of BOStatisticMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode AndAlso M.VouchTypeCode = VouchTypeCode)
        End Function

        Public Function GetBOTicketMappings(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of BOTicketMapping) Implements IST.GetBOTicketMappings
            ' Ticket mappings are filtered by cluster and property only.
            Return Records(Of BOTicketMapping)().Where(Function(M) M.ClusterCode = ClusterCode AndAlso M.PropertyCode = PropertyCode)
        End Function

        Public Function GetPropertyPreferences(ByVal ClusterCode As String, ByVal PropertyCode As String) As PropertyPreference Implements IST.GetPropertyPreferences
            ' Despite the plural name, this returns a single PropertyPreference row, or Nothing
            ' when the property has none.
            Return Records(Of PropertyPreference)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
        End Function

        Public Function GetAdminUnitLevels(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnitLevel) Implements IST.GetAdminUnitLevels
            ' Admin unit levels are returned unordered. Callers that need a level sequence must
            ' sort the query themselves.
            Return Records(Of AdminUnitLevel)().Where(Function(L) L.ClusterCode = ClusterCode AndAlso L.PropertyCode = PropertyCode)
        End Function

        Public Function GetHRSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As HRSetup Implements IST.GetHRSetup
            ' One HR setup row per property is read. Nothing when the property has no HR setup.
            Return Records(Of HRSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetPayrollSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As PayrollSetup Implements IST.GetPayrollSetup
            ' GetCasualOffDays reads RegularDaysPerOffDay from this row and earns no off days when
            ' it is Nothing.
            Return Records(Of PayrollSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "Workflow"

        Public Function GetWorkflowSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As WFSetup Implements IST.GetWorkflowSetup
            ' Returns the workflow setup of the property, or Nothing when none is stored.
            Return Records(Of WFSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

#End Region

#Region "System Security"

        Public Function GetUser(ByVal ClusterCode As String, ByVal UserID As Integer) As User Implements IST.GetUser
            ' Users are keyed by cluster and numeric UserID, with no property part.
            Return Records(Of User)().FirstOrDefault(Function(U) U.ClusterCode = ClusterCode AndAlso U.UserID = UserID)
        End Function

        ''' <summary>
        ''' The user linked to the employee. Users carry no property, so the property code only
        ''' narrows the search to users whose default property it is when several share the number.
        ''' </summary>
        Public Function GetUserByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As User Implements IST.GetUserByEmployeeNumber
            ' The matches are loaded into a list, so the two FirstOrDefault calls below run in
            ' memory over the same rows instead of querying twice.
            Dim Users As List(Of User) = Records(Of User)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.EmployeeNumber = EmployeeNumber).ToList
            ' Prefers the user whose DefaultPropertyCode equals PropertyCode. Otherwise it falls
            ' back to the first user with that number, or Nothing when the list is empty. Example:
            ' user A with default P1 and user B with default P2 share a number; P2 gives B, and P3
            ' gives whichever of A or B comes first.
            Return If(Users.FirstOrDefault(Function(U) U.DefaultPropertyCode = PropertyCode), Users.FirstOrDefault)
        End Function

        ''' <summary>
        ''' The user's flags on the property; a user with no rights there gets an empty flag string,
        ''' so every flag reads False.
        ''' </summary>
        Public Function GetUserFlags(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As Extensions.SystemViews.Rights.UserFlags Implements IST.GetUserFlags
            Dim UserProperty As UserProperty = Records(Of UserProperty)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode AndAlso P.UserID = UserID)
            ' A missing UserProperty row and a Nothing UserFlags value both become an empty
            ' string, so the UserFlags constructor is never handed Nothing.
            Return New Extensions.SystemViews.Rights.UserFlags(If(UserProperty Is Nothing, "", If(UserProperty.UserFlags, "")))
        End Function

        ''' <summary>
        ''' The employee types of the property that the authorized employee may reach, with the
        ''' salary permissions on each.
        ''' </summary>
        Public Function GetAuthorizedEmployeeEmployeeTypesView(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As List(Of Views.Setup.Security.AuthorizedEmployee.EmployeeType) Implements IST.GetAuthorizedEmployeeEmployeeTypesView
            ' Each authorization row is projected into a view, with its names taken from the
            ' related EmployeeType. Selected is set True on every row because only types already
            ' granted are listed. ToList runs the query before the method returns.
            Return (From T In Records(Of EmployeeEmployeeType)()
                    Where T.ClusterCode = ClusterCode AndAlso T.EmployeePropertyCode = EmployeePropertyCode AndAlso T.EmployeeNumber = EmployeeNumber AndAlso T.EmployeeTypePropertyCode = PropertyCode
                    Select New Views.Setup.Security.AuthorizedEmployee.EmployeeType With {
                        .ClusterCode = T.ClusterCode,
                        .EmployeePropertyCode = T.EmployeePropertyCode,
                        .EmployeeNumber = T.EmployeeNumber,
                        .EmployeeTypePropertyCode = T.EmployeeTypePropertyCode,
                        .EmployeeTypeCode = T.EmployeeTypeCode,
                        .EmployeeTypeName = T.EmployeeType.EmployeeTypeName,
                        .EmployeeTypeNameAlternate = T.EmployeeType.EmployeeTypeNameAlternate,
                        .CanViewSalaries = T.CanViewSalaries,
                        .CanModifySalaries = T.CanModifySalaries,
                        .CanAddSalaries = T.CanAddSalaries,
                        .Selected = True}).ToList
        End Function

        ''' <summary>
        ''' The authorized employee's flags on the property; no rights there gives an empty flag
        ''' string, so every flag reads False.
        ''' </summary>
        Public Function GetEmployeeFlags(ByVal ClusterCode As String, ByVal EmployeePropertyCode As String, ByVal EmployeeNumber As String, ByVal PropertyCode As String) As Extensions.SystemViews.Rights.UserFlags Implements IST.GetEmployeeFlags
            Dim EmployeeProperty As EmployeeProperty = Records(Of EmployeeProperty)().FirstOrDefault(Function(P) P.ClusterCode = ClusterCode AndAlso P.EmployeePropertyCode = EmployeePropertyCode AndAlso P.EmployeeNumber = EmployeeNumber AndAlso P.PropertyCode = PropertyCode)
            ' Follows the same pattern as GetUserFlags, but the row is keyed by the authorized
            ' employee's own property and number plus the target property, and EmployeeFlags is
            ' read.
            Return New Extensions.SystemViews.Rights.UserFlags(If(EmployeeProperty Is Nothing, "", If(EmployeeProperty.EmployeeFlags, "")))
        End Function

#End Region

#Region "System Views"

        Public Function GetBOVouchTypes(ByVal ClusterCode As String) As IQueryable(Of BOVouchType) Implements IST.GetBOVouchTypes
            ' Voucher types belong to the cluster, so no property filter applies.
            Return Records(Of BOVouchType)().Where(Function(T) T.ClusterCode = ClusterCode)
        End Function

        Public Function GetSignificantAllowance(ByVal ClusterCode As String, ByVal AllowanceKey As String) As SignificantAllowance Implements IST.GetSignificantAllowance
            ' A significant allowance is found by its AllowanceKey within the cluster. Nothing
            ' when the key is unknown.
            Return Records(Of SignificantAllowance)().FirstOrDefault(Function(A) A.ClusterCode = ClusterCode AndAlso A.AllowanceKey = AllowanceKey)
        End Function

        Public Function GetSignificantDeduction(ByVal ClusterCode As String, ByVal DeductionKey As String) As SignificantDeduction Implements IST.GetSignificantDeduction
            ' A significant deduction is found by its DeductionKey within the cluster. Nothing
            ' when the key is unknown.
            Return Records(Of SignificantDeduction)().FirstOrDefault(Function(D) D.ClusterCode = ClusterCode AndAlso D.DeductionKey = DeductionKey)
        End Function

        ''' <summary>
        ''' The cluster's database connection details (server, database, login).
        ''' </summary>
        Public Function GetDataBaseSchema(ByVal ClusterCode As String) As DBSchema Implements IST.GetDataBaseSchema
            ' One schema row per cluster is read; the first match is taken when several exist.
            Return Records(Of DBSchema)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode)
        End Function

        Public Function GetBOTCodeSources(ByVal ClusterCode As String) As IQueryable(Of BOTCodeSource) Implements IST.GetBOTCodeSources
            ' Returns the cluster's T-code sources with no order.
            Return Records(Of BOTCodeSource)().Where(Function(S) S.ClusterCode = ClusterCode)
        End Function

        Public Function GetWFReqeustType(ByVal ClusterCode As String, ByVal RequestTypeID As Integer) As WFRequestType Implements IST.GetWFReqeustType
            ' The request type is matched by numeric RequestTypeID within the cluster. Nothing
            ' when none matches.
            Return Records(Of WFRequestType)().FirstOrDefault(Function(T) T.ClusterCode = ClusterCode AndAlso T.RequestTypeID = RequestTypeID)
        End Function

        Public Function GetNotificationMethod(ByVal ClusterCode As String, ByVal NotificationMethodID As Integer) As NotificationMethod Implements IST.GetNotificationMethod
            ' The notification method is matched by numeric NotificationMethodID within the
            ' cluster.
            Return Records(Of NotificationMethod)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.NotificationMethodID = NotificationMethodID)
        End Function

        Public Function GetSystemCollectionsByCollectionType(ByVal ClusterCode As String, ByVal CollectionTypeID As Integer) As IQueryable(Of SystemCollection) Implements IST.GetSystemCollectionsByCollectionType
            ' Returns only the cluster's collections of the given CollectionTypeID, as an
            ' unordered query.
            Return Records(Of SystemCollection)().Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.CollectionTypeID = CollectionTypeID)
        End Function

#End Region

#Region "Scouter"

        Public Function GetScouterSetup(ByVal ClusterCode As String, ByVal PropertyCode As String) As ScouterSetup Implements IST.GetScouterSetup
            ' Reads one scouter setup row per property, or Nothing.
            Return Records(Of ScouterSetup)().FirstOrDefault(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode)
        End Function

        Public Function GetTKLocation(ByVal ClusterCode As String, ByVal LocationID As Integer) As TKLocation Implements IST.GetTKLocation
            ' Locations are keyed by cluster and numeric LocationID, without a property code.
            Return Records(Of TKLocation)().FirstOrDefault(Function(L) L.ClusterCode = ClusterCode AndAlso L.LocationID = LocationID)
        End Function

        ''' <summary>
        ''' The device as its setup view; Nothing when the cluster has no such device.
        ''' </summary>
        Public Function GetTimeKeepingDeviceView(ByVal ClusterCode As String, ByVal DeviceNumber As Integer) As Views.Setup.Scouter.Device Implements IST.GetTimeKeepingDeviceView
            ' The entity is held in D, so the lambda uses X to keep the two names apart.
            Dim D As TKDevice = Records(Of TKDevice)().FirstOrDefault(Function(X) X.ClusterCode = ClusterCode AndAlso X.DeviceNumber = DeviceNumber)
            If D Is Nothing Then Return Nothing
            ' Copies the device fields one to one into the view. The only renamed field is
            ' TKInterfaceID, which becomes InterfaceID. A new view property stays empty unless a
            ' matching assignment is added here.
            Return New Views.Setup.Scouter.Device With {.ClusterCode = D.ClusterCode, .DeviceNumber = D.DeviceNumber, .DeviceName = D.DeviceName, .DeviceNameAlternate = D.DeviceNameAlternate,
                                                        .LocationID = D.LocationID, .DeviceTypeCode = D.DeviceTypeCode, .DirectionCode = D.DirectionCode,
                                                        .RevDir1 = D.RevDir1, .RevDir2 = D.RevDir2, .RevDir3 = D.RevDir3, .IPAddress = D.IPAddress, .TerminalNumber = D.TerminalNumber,
                                                        .ForEntry = D.ForEntry, .ForAccess = D.ForAccess, .ForTK = D.ForTK, .ForCafeteriaAccess = D.ForCafeteriaAccess,
                                                        .UseLeaveKeys = D.UseLeaveKeys, .Active = D.Active, .ExitDeviceNumber = D.ExitDeviceNumber, .MessageTime = D.MessageTime,
                                                        .LockOpenTime = D.LockOpenTime, .Magnetic = D.Magnetic, .ClockWait = D.ClockWait, .TotalRecordLength = D.TotalRecordLength,
                                                        .TKRecordPosition = D.TKRecordPosition, .TKRecordLength = D.TKRecordLength, .TKCommonRecord = D.TKCommonRecord,
                                                        .TKDrive = D.TKDrive, .PrinterName = D.PrinterName, .UserName = D.UserName, .UserPassword = D.UserPassword,
                                                        .InterfaceID = D.TKInterfaceID}
        End Function

        Public Function GetTKDevices(ByVal ClusterCode As String) As IQueryable(Of TKDevice) Implements IST.GetTKDevices
            ' Returns every device of the cluster, active or not. No Active filter is applied.
            Return Records(Of TKDevice)().Where(Function(D) D.ClusterCode = ClusterCode)
        End Function

#End Region

#Region "Events"

        Public Function GetEventTypes(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventType) Implements IST.GetEventTypes
            ' Event types of the property are returned as an unordered query.
            Return Records(Of EventType)().Where(Function(T) T.ClusterCode = ClusterCode AndAlso T.PropertyCode = PropertyCode)
        End Function

        Public Function GetEventRules(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRule) Implements IST.GetEventRules
            ' Event rules are filtered by cluster and property only.
            Return Records(Of EventRule)().Where(Function(R) R.ClusterCode = ClusterCode AndAlso R.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Returns notifications across every category and rule of the property.
        ''' </summary>
        Public Function GetEventRuleNotificationsByPropertyCode(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EventRuleNotification) Implements IST.GetEventRuleNotificationsByPropertyCode
            ' Only cluster and property are compared, so no category or rule narrowing happens
            ' here.
            Return Records(Of EventRuleNotification)().Where(Function(N) N.ClusterCode = ClusterCode AndAlso N.PropertyCode = PropertyCode)
        End Function

#End Region

    End Class

End Namespace
