' Checks an employee's main profile details before they are saved, and fills an Employee entity
' from the same view. ValidateEmployeeMainDetails runs the plain field checks first, then checks
' against stored data: other employees, payroll months, admin units, occupations, grades and
' currency, mostly read through GetST(). It ends with the indemnity, ticket and contract
' sub-checks. Each rule reports failure by throwing its own exception, so the first broken rule
' stops every later one. CreateEmployeeEntity copies the view onto an Employee, and
' FillMainDetailsDefaultValues sets fields that are derived from the property's setups; both
' change the passed entity in place.
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Core

Namespace Bayan.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

#Region "IHR Implementation"

#Region "Employee Profile"

        ''' <summary>
        ''' Besides throwing on any broken rule, this can have a side effect: when the start-date
        ''' check reports payroll in the current month, that month's payroll for the employee is
        ''' deleted and validation carries on.
        ''' </summary>
        Public Sub ValidateEmployeeMainDetails(ByVal MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, ByVal UserID As Integer) Implements Interfaces.HR.IHR.ValidateEmployeeMainDetails

            ' Field presence and date checks run first, because the later rules compare StartDate,
            ' BirthDate and CorporateStartDate and look up the unit, occupation and grade codes.
            MainDetailsRequiredFieldValidation(MainDetailsView)
            MainDetialsInvalidValueValidation(MainDetailsView)

            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)

            ' The employee's own record is excluded by EmployeeNumber, so saving an existing
            ' employee with an unchanged interface code passes. Another employee with the same
            ' code fails. A blank or whitespace interface code is never checked.
            If Not String.IsNullOrWhiteSpace(MainDetailsView.InterfaceCode) AndAlso GetEmployees(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, True).Count(Function(x) x.InterfaceCode = MainDetailsView.InterfaceCode AndAlso x.EmployeeNumber <> MainDetailsView.EmployeeNumber) > 0 Then
                Throw New DuplicateInterfaceCodeException
            End If

            ' The length must be exactly six characters; for example "12345" or "1234567" throws.
            If MainDetailsView.EmployeeNumber.Length <> 6 Then
                Throw New InvalidNumberOfCharctersException
            End If

            Dim Employee As Employee
            Dim EmployeeHasMonthlyPayrollInClosedMonth As Boolean
            Dim EmployeeHasUnPostedRehireTransaction As Boolean

            Employee = GetEmployee(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber)
            ' For a new employee (no stored record) the flag becomes Nothing, which for a Boolean
            ' is False.
            EmployeeHasMonthlyPayrollInClosedMonth = If(Employee Is Nothing, Nothing, GetST().EmployeeHasMonthlyPayrollInClosedMonth(Employee))
            EmployeeHasUnPostedRehireTransaction = Me.EmployeeHasUnPostedRehireTransaction(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber)
            Dim LastClosedPayrollMonth As PayrollMonth = GetLastClosedPayrollMonth(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)

            ' The start date is validated unless the employee already has payroll in a closed
            ' month and has no unposted rehire. A new employee (flag False) is therefore always
            ' validated, and so is a rehire that is not yet posted.
            If Not (EmployeeHasMonthlyPayrollInClosedMonth AndAlso Not EmployeeHasUnPostedRehireTransaction) Then
                Try
                    ' Only two outcomes of the start-date check are absorbed here: a start date in
                    ' a previous payroll month is silently accepted, and existing payroll in the
                    ' current month is removed. Any other exception still reaches the caller.
                    ValidateEmployeeStartDate(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.EmployeeNumber, MainDetailsView.StartDate, LastClosedPayrollMonth, CurrentPayrollMonth)
                Catch ex As EmployeeStartDateInPreviousPayrollMonthException
                Catch ex1 As EmployeeHasPayrollInCurrentMonthException
                    ' The final False argument is passed straight to the delete call and its
                    ' meaning is not shown here.
                    DeleteEmployeeMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, CurrentPayrollMonth.PayMonth, False)
                End Try
            End If

            ' Equal dates pass; only a corporate start date strictly after the employee start date
            ' is rejected.
            If MainDetailsView.CorporateStartDate > MainDetailsView.StartDate Then
                Throw New CorporateStartDateGreaterThanEmployeeStartDateException
            End If

            Dim MinimumAdminUnitLevel As Integer = GetST().GetPropertyPreferences(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode).MinimumAdminUnitLevel

            ' The unit's level number must be at least the property's minimum; for example, with a
            ' minimum of 3 a unit at level 2 throws and one at level 3 passes.
            If GetST().GetAdminUnitLevelNumber(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.UnitID) < MinimumAdminUnitLevel Then
                Throw New EmployeeAdminUnitIsLessThanMinimumAdminUnitLevel
            End If

            Dim ActiveUnitOccupationExist As UnitOccupation
            ActiveUnitOccupationExist = GetST().GetUnitOccupation(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.UnitID, MainDetailsView.OccupationCode)

            ' A missing link and an inactive link are treated alike. The exception receives the
            ' unit and occupation names, which are looked up only on this failing path.
            If ActiveUnitOccupationExist Is Nothing OrElse Not ActiveUnitOccupationExist.Active Then
                Throw New NoActiveUnitOccupationLinkException(GetST().GetAdminUnit(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.UnitID).UnitName, GetST().GetOccupation(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.OccupationCode).OccupationName)
            End If

            Dim ActiveOccupationGradeExist As OccupationGrade
            ActiveOccupationGradeExist = GetST().GetOccupationGrade(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.GradeCode, MainDetailsView.OccupationCode)

            ' Same rule for the occupation and grade pair: the link must exist and be active, and
            ' the names are fetched only to build the exception.
            If ActiveOccupationGradeExist Is Nothing OrElse Not ActiveOccupationGradeExist.Active Then
                Throw New NoActiveOccupationGradeLinkException(GetST().GetOccupation(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.OccupationCode).OccupationName, GetST().GetGrade(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.GradeCode).GradeName)
            End If

            ' Birth date must be strictly before start date; the same day throws.
            If MainDetailsView.BirthDate >= MainDetailsView.StartDate Then
                Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
            End If

            Dim DefaultExchangeRate As PropertyCurrency = GetST().GetPropertyCurrency(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, MainDetailsView.CurrencyCode)

            ' The selected currency must have a record for this property, otherwise the save is
            ' rejected.
            If DefaultExchangeRate Is Nothing Then
                Throw New DefaultExchangeRateIsNotDefinedException
            End If

            ' The stored basic salary is compared with the proposed one; a new employee is treated
            ' as having a current salary of 0.
            Dim EmployeeBasicSalary As Decimal = 0

            If Employee IsNot Nothing Then
                EmployeeBasicSalary = Employee.CurrentBasicSalary
            End If

            ValidateEmployeeSalary(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode, EmployeeBasicSalary, MainDetailsView.EmployeeTypeCode, MainDetailsView.CurrentBasicSalary, UserID)

            ' Once the employee has closed monthly payroll, any change to the basic salary is
            ' rejected here; an unchanged value passes.
            If Employee IsNot Nothing AndAlso EmployeeHasClosedMonthlyPayroll(Employee) AndAlso MainDetailsView.CurrentBasicSalary <> Employee.CurrentBasicSalary Then
                Throw New ChangeEmployeeCurrenctBasicSalaryByEmployeeMovementException
            End If

            ValidateIndemnityDetails(MainDetailsView)
            ValidateTicketDetails(MainDetailsView.TicketDetails)
            ValidateContractDetails(MainDetailsView.ContractDetails, MainDetailsView.StartDate)


        End Sub

        ''' <summary>
        ''' Indemnity rules apply only when the property's indemnity setup is switched on; otherwise
        ''' nothing in the indemnity details is checked.
        ''' </summary>
        Private Sub ValidateIndemnityDetails(ByVal MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)

            Dim IndemnitySetup As IndemnitySetup = GetST().GetIndemnitySetup(MainDetailsView.ClusterCode, MainDetailsView.PropertyCode)

            If Not IndemnitySetup.UseIndemnity Then
                Exit Sub
            End If

            ' An unset indemnity start date is reported as an invalid value, naming the Employee
            ' property, rather than as a missing required field.
            If MainDetailsView.IndemnityDetails.IndemnityStartDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Date?)(Function(T) T.IndemnityStartDate))
            End If

            ' Indemnity may start on the employee's start date but not after it.
            If MainDetailsView.IndemnityDetails.IndemnityStartDate > MainDetailsView.StartDate Then
                Throw New IndemnityStartDateGreaterThanEmployeeStartDateException
            End If

            ' Only when the corporate start date affects indemnity slices only, the indemnity
            ' start must come strictly after the corporate start date; for example, equal dates
            ' throw.
            If MainDetailsView.IndemnityDetails.CorporateStartDateAffectsIndemnitySlicesOnly Then

                If MainDetailsView.IndemnityDetails.IndemnityStartDate <= MainDetailsView.CorporateStartDate Then
                    Throw New IndemnityStartDateLessThanOrEqualCorporateStartDateException
                End If

            End If

        End Sub

        ''' <summary>
        ''' Ticket fields matter only for an entitled employee; when the entitlement flag is off,
        ''' class, sector and months are not checked.
        ''' </summary>
        Private Sub ValidateTicketDetails(ByVal TicketDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.TicketDetails)

            If Not TicketDetailsView.TicketEntitlement Then
                Exit Sub
            End If

            If String.IsNullOrEmpty(TicketDetailsView.TicketClassCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketClassCode))
            End If

            If String.IsNullOrEmpty(TicketDetailsView.TicketSectorCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketSectorCode))
            End If

            ' Both a missing value and zero are rejected as required; only the value 0 is tested,
            ' so other values pass this check.
            If Not TicketDetailsView.MonthsPerTicketEntitlement.HasValue OrElse TicketDetailsView.MonthsPerTicketEntitlement.Value = 0 Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.MonthsPerTicketEntitlement))
            End If

        End Sub

        ''' <summary>
        ''' Contract dates are checked only when a contract start date is given; the details are
        ''' taken ByRef but are not changed here.
        ''' </summary>
        Private Sub ValidateContractDetails(ByRef ContractDetails As Entities.Extensions.Views.HR.EmployeeProfile.ContractDetails, ByVal EmployeeStartDate As Date)

            If ContractDetails.ContractStartDate IsNot Nothing Then

                ' The contract may start on the employee's start date or later; an earlier
                ' contract start is invalid.
                If EmployeeStartDate > ContractDetails.ContractStartDate Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Date?)(Function(T) T.ContractStartDate))
                End If

                ' An end date is optional, and when present it may equal the start date but not
                ' precede it.
                If ContractDetails.ContractEndDate IsNot Nothing AndAlso ContractDetails.ContractStartDate > ContractDetails.ContractEndDate Then
                    Throw New EndDateLessThanStartDateException
                End If

            End If

        End Sub

        ''' <summary>
        ''' Checks run in a fixed order and the first missing field throws. Each exception carries
        ''' the matching Employee property name, taken from the lambda by GetPropertyName. Name
        ''' parts 1 and 4 are required, while 2 and 3 are not checked.
        ''' </summary>
        Private Sub MainDetailsRequiredFieldValidation(ByVal MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)

            ' IsNullOrEmpty lets a whitespace-only name through, while the code fields below use
            ' IsNullOrWhiteSpace and reject it.
            If String.IsNullOrEmpty(MainDetailsView.EmployeeName1) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName1))
            End If

            If String.IsNullOrEmpty(MainDetailsView.EmployeeName4) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName4))
            End If

            ' UnitID compared with Nothing means comparing with its type's default value, so for a
            ' numeric ID 0 counts as missing.
            If MainDetailsView.UnitID = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.UnitID))
            End If

            If String.IsNullOrWhiteSpace(MainDetailsView.OccupationCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.OccupationCode))
            End If

            If String.IsNullOrWhiteSpace(MainDetailsView.GradeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GradeCode))
            End If

            If String.IsNullOrWhiteSpace(MainDetailsView.EmployeeTypeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeTypeCode))
            End If

            ' These code fields are tested only for Nothing, so an empty string passes.
            If MainDetailsView.AttendanceDetails.DefaultShiftCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.DefaultShiftCode))
            End If

            If MainDetailsView.GenderCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GenderCode))
            End If

            If MainDetailsView.MaritalStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.MaritalStateCode))
            End If

            If MainDetailsView.CurrencyCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.CurrencyCode))
            End If

            If MainDetailsView.ReligionCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.ReligionCode))
            End If

            If MainDetailsView.CorporateStartDate = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Date?)(Function(T) T.CorporateStartDate))
            End If

        End Sub

        ''' <summary>
        ''' A Date compared with Nothing is compared with the default Date value, so an unset start
        ''' or birth date is rejected as invalid before later rules compare dates.
        ''' </summary>
        Private Sub MainDetialsInvalidValueValidation(ByVal MainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)

            If MainDetailsView.StartDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Date)(Function(T) T.StartDate))
            End If

            If MainDetailsView.BirthDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Date)(Function(T) T.BirthDate))
            End If
        End Sub

        ''' <summary>
        ''' Sets derived defaults on an entity that already holds its ClusterCode, PropertyCode,
        ''' UnitID and StartDate. Those values are read here, so it must run after the main details
        ''' are copied.
        ''' </summary>
        Private Sub FillMainDetailsDefaultValues(ByRef Employee As Employee)

            ' The state code depends only on whether recruitment is used for the cluster: "R" if
            ' it is, "C" otherwise.
            If IsRucruitmentUsed(Employee.ClusterCode) Then
                Employee.EmployeeStateCode = "R"

            Else
                Employee.EmployeeStateCode = "C"

            End If

            ' The payroll unit starts as the employee's own property and unit.
            Employee.PayrollUnitPropertyCode = Employee.PropertyCode
            Employee.PayrollUnitID = Employee.UnitID

            ' When indemnity is not used, the indemnity start date is still filled, taken from the
            ' employee start date.
            If Not GetST().GetIndemnitySetup(Employee.ClusterCode, Employee.PropertyCode).UseIndemnity Then
                Employee.IndemnityStartDate = Employee.StartDate
            End If


            Dim useSocialSecurity As Boolean = GetST().GetSocialSecuritySetup(Employee.ClusterCode, Employee.PropertyCode).UseSocialSecurity
            ' With social security in use, every new employee becomes a member enrolled on the
            ' start date; otherwise these fields are left untouched.
            If useSocialSecurity Then
                Employee.SSMember = True
                Employee.SSEnrollmentDate = Employee.StartDate
            End If
        End Sub

        ''' <summary>
        ''' Copies the view onto the entity field by field and flattens the nested attendance,
        ''' indemnity, ticket and contract sub-views. ServiceChargePoints maps to SCPoints and
        ''' SalutaionCode to SalutationCode.
        ''' </summary>
        Private Sub CreateEmployeeEntity(ByRef Employee As Employee, ByVal MainDetails As Entities.Extensions.Views.HR.EmployeeProfile.MainDetails)
            Employee.ClusterCode = MainDetails.ClusterCode
            Employee.PropertyCode = MainDetails.PropertyCode
            Employee.EmployeeNumber = MainDetails.EmployeeNumber
            Employee.EmployeeName1 = MainDetails.EmployeeName1
            Employee.EmployeeName1Alternate = MainDetails.EmployeeName1Alternate
            Employee.EmployeeName2 = MainDetails.EmployeeName2
            Employee.EmployeeName2Alternate = MainDetails.EmployeeName2Alternate
            Employee.EmployeeName3 = MainDetails.EmployeeName3
            Employee.EmployeeName3Alternate = MainDetails.EmployeeName3Alternate
            Employee.EmployeeName4 = MainDetails.EmployeeName4
            Employee.EmployeeName4Alternate = MainDetails.EmployeeName4Alternate
            Employee.UnitID = MainDetails.UnitID
            Employee.OccupationCode = MainDetails.OccupationCode
            Employee.GradeCode = MainDetails.GradeCode
            Employee.StartDate = MainDetails.StartDate
            Employee.CorporateStartDate = MainDetails.CorporateStartDate
            Employee.LevelStartDate = MainDetails.LevelStartDate
            Employee.CurrencyCode = MainDetails.CurrencyCode
            Employee.StartBasicSalary = MainDetails.StartBasicSalary
            Employee.CurrentBasicSalary = MainDetails.CurrentBasicSalary
            Employee.BirthDate = MainDetails.BirthDate
            Employee.BirthPlace = MainDetails.BirthPlace
            Employee.GenderCode = MainDetails.GenderCode
            Employee.MaritalStateCode = MainDetails.MaritalStateCode
            Employee.ReligionCode = MainDetails.ReligionCode
            Employee.SCPoints = MainDetails.ServiceChargePoints
            Employee.EmployeePhoto = MainDetails.EmployeePhoto
            Employee.SalutationCode = MainDetails.SalutaionCode
            Employee.Foreigner = MainDetails.Foreigner
            Employee.InterfaceCode = MainDetails.InterfaceCode
            Employee.EmployeeTypeCode = MainDetails.EmployeeTypeCode
            Employee.DefaultShiftCode = MainDetails.AttendanceDetails.DefaultShiftCode
            Employee.OffDay1 = MainDetails.AttendanceDetails.OffDay1
            Employee.OffDay2 = MainDetails.AttendanceDetails.OffDay2
            Employee.OffDaysPerMonth = MainDetails.AttendanceDetails.OffDaysPerMonth
            Employee.EligibleForIndemnity = MainDetails.IndemnityDetails.EligibleForIndemnity
            Employee.IndemnityStartDate = MainDetails.IndemnityDetails.IndemnityStartDate
            Employee.CorporateStartDateAffectsIndemnitySlicesOnly = MainDetails.IndemnityDetails.CorporateStartDateAffectsIndemnitySlicesOnly
            Employee.PreviousIndemnityNotPaid = MainDetails.IndemnityDetails.PreviousIndemnityNotPaid
            Employee.TicketEntitlement = MainDetails.TicketDetails.TicketEntitlement
            Employee.TicketSectorCode = MainDetails.TicketDetails.TicketSectorCode
            Employee.TicketClassCode = MainDetails.TicketDetails.TicketClassCode
            Employee.MonthsPerTicketEntitlement = MainDetails.TicketDetails.MonthsPerTicketEntitlement
            Employee.ContractCode = MainDetails.ContractDetails.ContractCode
            Employee.ContractMaritalStateCode = MainDetails.ContractDetails.ContractMaritalStateCode
            Employee.ContractStartDate = MainDetails.ContractDetails.ContractStartDate
            Employee.ContractEndDate = MainDetails.ContractDetails.ContractEndDate
            Employee.SponserCode = MainDetails.ContractDetails.SponsorCode
            Employee.ContractReference = MainDetails.ContractDetails.ContractReference
            Employee.ContractComments = MainDetails.ContractDetails.ContractComments
            ' The TK number is filled only when the attendance setup says to use the employee
            ' number by default; otherwise it keeps whatever the entity already holds.
            Dim AttendanceSetup As AttendanceSetup = GetST().GetAttendanceSetup(MainDetails.ClusterCode, MainDetails.PropertyCode)
            If AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault Then
                Employee.TKNumber = GetDefaultTKNumber(MainDetails.EmployeeNumber, AttendanceSetup.TKNumberSize)
            End If


        End Sub

        ''' <summary>
        ''' A non-zero size keeps the rightmost characters. For example, "001234" with size 4 gives
        ''' "1234", and a size longer than the number returns it whole. Size 0 parses the number as
        ''' an integer, dropping leading zeros: "001234" gives "1234".
        ''' </summary>
        Private Function GetDefaultTKNumber(ByVal pmEmployeeNumber As String, ByVal pmTKNumberSize As Integer) As String
            Dim TKNumber As String = ""
            Dim Temp As Integer

            If pmTKNumberSize <> 0 Then
                TKNumber = Right(pmEmployeeNumber, pmTKNumberSize)
            ElseIf Integer.TryParse(pmEmployeeNumber, Temp) Then
                TKNumber = CStr(Temp)

            Else
                ' With size 0 a non-numeric employee number cannot be turned into a TK number, so
                ' it is reported as an invalid EmployeeNumber.
                Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeNumber))
            End If
            Return TKNumber
        End Function

#End Region

#End Region

    End Class

End Namespace
