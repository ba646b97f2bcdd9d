' Validates an employee's main HR details before they are saved, throwing a specific exception at
' the first rule that fails. The checks use sibling members of the partial HR class (employee and
' payroll month lookups, TK number, start date and budget validation) and setup and master data
' read through GetST(). The order is fixed: duplicate keys, then employee type, then TK number
' defaulting, then names, then payroll-dependent start dates. After that come corporate and
' indemnity dates, the unit, occupation and grade links, the remaining required codes, the default
' currency and finally the job budget.
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Base
Imports Raldano.Core
Imports System.Transactions
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Data.Entity
Namespace Bayan.Business.HR
Partial Public Class HR
    Inherits BusinessManagerBase

#Region "ValidateHRMainDetails"

    ''' <summary>
    ''' Returns nothing on success. pmTransType switches the new-only checks on, and
    ''' pmValidateSalary decides whether the job budget check can run at all.
    ''' </summary>
    Private Sub ValidateHRMainDetails(ByVal pmTransType As TransTypeEnum, ByVal pmEmployee As Entities.Employee, ByVal pmValidateSalary As Boolean)
        With pmEmployee
            'Check if there is another Employee with the same Employee Number  and Same Cluster and Same Property
            Dim loExistingEmployees As IQueryable(Of Employee) = GetEmployees(.ClusterCode, .PropertyCode, True)
            Dim loProperty As Entities.[Property] = GetST().GetProperty(.ClusterCode, .PropertyCode)

            Select Case pmTransType
                Case TransTypeEnum.NewTransaction
                    ' Runs only for new employees, since on edit the employee's own record would
                    ' be in this set and always match its own number.
                    If (From x In loExistingEmployees
                                  Where x.EmployeeNumber = .EmployeeNumber).Count > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeNumber))
                    End If
            End Select

            'We have two usecases:
            'HR Maker can manually fill EmployeeTypeCode, and hence the EmployeeTypeCode either assigned manually (or DefaultEmployeeTypeCode assigned in GUI) Or null
            'HR Maker cannot manually fill EmployeeTypeCode, and hence the EmployeetypeCode neither assigned manually in GUI nor automatically in Backend, and as a result it is Null
            'If no EmployeeTyepcode for whatever reason exists, throw RequiredFieldException
            If .EmployeeTypeCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeTypeCode))
            End If

            Select Case pmTransType
                Case TransTypeEnum.NewTransaction
                    ' Defaulting the TK number from the employee number is refused when the
                    ' cluster has more than one property. The duplicate check above works per
                    ' property, while ValidateTKNumber is called with the cluster code only.
                    If loProperty.AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault Then
                        Dim lsDefaultedTKNumber As String

                        If (GetST().GetProperties(pmEmployee.ClusterCode).Count) > 1 Then
                            Throw New EmployeeNumberCanNotBeUsedAsTKNumberException()
                        End If

                        ' The defaulted number is built from the employee number and the
                        ' configured TK number size. An empty result skips ValidateTKNumber
                        ' entirely.
                        lsDefaultedTKNumber = GetDefaultTKNumber(pmEmployee.EmployeeNumber, loProperty.AttendanceSetup.TKNumberSize)
                        If lsDefaultedTKNumber <> "" Then
                            ValidateTKNumber(pmEmployee.ClusterCode, lsDefaultedTKNumber, pmEmployee.EmployeeNumber)
                        End If
                    End If
                Case TransTypeEnum.EditTransaction
            End Select

            'Check if Employee Name 1 is entered
            If String.IsNullOrEmpty(pmEmployee.EmployeeName1) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeName1))
            End If

            'Check if Employee Name 4 is entered
            If String.IsNullOrEmpty(pmEmployee.EmployeeName4) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeName4))
            End If

            'Need to check Interface Code for duplication in case was entered.
            If Not String.IsNullOrWhiteSpace(pmEmployee.InterfaceCode) Then
                ' Other employees of the property may not share the interface code. Records with
                ' the same employee number are excluded, so editing an employee does not collide
                ' with itself. A blank or whitespace-only code is not checked.
                If (From x In loExistingEmployees
                              Where x.InterfaceCode = pmEmployee.InterfaceCode AndAlso x.EmployeeNumber <> pmEmployee.EmployeeNumber).Count > 0 Then
                    Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.InterfaceCode))
                End If
            End If

            'If is being edited then Check that it has no Monthly Payroll in Closed Month:
            Dim llClosedPRExists As Boolean = GetST.EmployeeHasMonthlyPayrollInClosedMonth(pmEmployee)
            ' Both flags are read here and only combined at the start date check below.
            Dim llHasUncanceledRehire As Boolean = EmployeeHasUnPostedRehireTransaction(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber)

            'Check StartDate
            If pmEmployee.StartDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.StartDate))
            End If

            Dim loLastClosedPayrollMonth As PayrollMonth
            Dim loCurrentPayrollMonth As PayrollMonth

            ' Both payroll months are needed: they are passed to the start date validation, and
            ' the current month also sets the budget year later.
            loLastClosedPayrollMonth = GetLastClosedPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)
            loCurrentPayrollMonth = GetCurrentPayrollMonth(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

            ' The start date is validated unless the employee has monthly payroll in a closed
            ' month and no unposted rehire. With closed payroll and a pending rehire, or with no
            ' closed payroll, the check runs. Only the previous-payroll-month exception is
            ' swallowed; any other exception from the validation still propagates.
            If Not (llClosedPRExists AndAlso Not llHasUncanceledRehire) Then
                Try
                    ValidateEmployeeStartDate(pmEmployee.ClusterCode, pmEmployee.PropertyCode, pmEmployee.EmployeeNumber, pmEmployee.StartDate, loLastClosedPayrollMonth, loCurrentPayrollMonth)
                Catch ex As EmployeeStartDateInPreviousPayrollMonthException
                    'not raising in case of Edit an existing DRAFT Employee with Closed PR Run existing.
                End Try
            End If

            ' Three steps in order: missing, then the default Date value, then later than
            ' StartDate. Only the corporate date's date part is compared, so a corporate date with
            ' a time of day on the same day as StartDate passes.
            If .CorporateStartDate Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.CorporateStartDate))
            ElseIf .CorporateStartDate = New Date() Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.CorporateStartDate))
            ElseIf .CorporateStartDate.Value.Date > .StartDate Then
                Throw New CorporateStartDateGreaterThanEmployeeStartDateException()
            End If

            ' The indemnity start date is required and checked only when the property's indemnity
            ' setup is on, using the same three steps as the corporate date.
            If loProperty.IndemnitySetup.UseIndemnity Then
                If .IndemnityStartDate Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.IndemnityStartDate))
                ElseIf .IndemnityStartDate = New Date() Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.IndemnityStartDate))
                ElseIf .IndemnityStartDate.Value.Date > .StartDate Then
                    Throw New IndemnityStartDateGreaterThanEmployeeStartDateException()
                End If

                ' In this mode the indemnity start must be strictly after the corporate start;
                ' equal dates also fail.
                If .CorporateStartDateAffectsIndemnitySlicesOnly Then
                    If .IndemnityStartDate IsNot Nothing AndAlso .CorporateStartDate IsNot Nothing AndAlso .IndemnityStartDate <= .CorporateStartDate Then
                        Throw New IndemnityStartDateLessThanOrEqualCorporateStartDateException()
                    End If
                End If
            End If

            ' The unit is checked before the occupation because both are needed for the link
            ' lookup below, which reads UnitID.Value.
            If .UnitID Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.UnitID))
            ElseIf .OccupationCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.OccupationCode))
            End If

            Dim loLastUnitOccupation As UnitOccupation = GetST().GetUnitOccupation(.ClusterCode, .PropertyCode, pmEmployee.UnitID.Value, pmEmployee.OccupationCode)

            ' A missing or inactive unit-occupation link is reported by name, so the unit and
            ' occupation are fetched only to build the message.
            If loLastUnitOccupation Is Nothing OrElse Not loLastUnitOccupation.Active Then
                Dim loAdminUnit As AdminUnit = GetST().GetAdminUnit(.ClusterCode, .PropertyCode, pmEmployee.UnitID.Value)
                Dim loOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, pmEmployee.OccupationCode)

                Throw New NoActiveUnitOccupationLinkException(loAdminUnit.UnitName, loOccupation.OccupationName)
            End If

            If .GradeCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.GradeCode))
            Else
                ' The grade must also have an active link to the employee's occupation, looked up
                ' by both codes.
                Dim loOccupationGrade As OccupationGrade = GetST().GetOccupationGrade(.ClusterCode, .PropertyCode, pmEmployee.GradeCode, pmEmployee.OccupationCode)

                If loOccupationGrade Is Nothing OrElse Not loOccupationGrade.Active Then
                    Dim loGrade As Grade = GetST().GetGrade(.ClusterCode, .PropertyCode, pmEmployee.GradeCode)
                    Dim loOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveOccupationGradeLinkException(loOccupation.OccupationName, loGrade.GradeName)
                End If
            End If

            If .DefaultShiftCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.DefaultShiftCode))
            End If

            If .GenderCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.GenderCode))
            End If

            If .MaritalStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.MaritalStateCode))
            End If

            ' BirthDate must be set and strictly earlier than StartDate; a birth date on the start
            ' date itself fails.
            If .BirthDate = Nothing Then
                Throw New InvalidValueException(MainHelper.GetPropertyName(Function(T As Employee) T.BirthDate))
            ElseIf pmEmployee.BirthDate >= pmEmployee.StartDate Then
                Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
            End If

            If .CurrencyCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.CurrencyCode))
            End If

            'Default Exchange Rate Indicator

            Dim loDefaultCurrency As PropertyCurrency = loProperty.PropertyCurrencies.Where(Function(x) x.DefaultExchangeRate).FirstOrDefault

            ' Only the presence of a currency flagged as the default exchange rate is checked
            ' here. If several are flagged, the first returned is taken and not used further in
            ' this method.
            If loDefaultCurrency Is Nothing Then
                Throw New DefaultExchangeRateIsNotDefinedException()
            End If

            If .EmployeeStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeStateCode))
            End If

            If .ReligionCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.ReligionCode))
            End If

            'If StartDate < First Open Payroll then Job Budget is checked for this year
            'Else it is checked for year of start date
            Dim lnYear As Integer

            ' For a start date before the first day of the current payroll month, the budget year
            ' is that month's year. For example, an employee starting in the previous year, while
            ' the open month begins in January, is checked against the current year. Otherwise the
            ' start date's own year is used.
            If pmEmployee.StartDate < loCurrentPayrollMonth.FirstDate Then
                lnYear = loCurrentPayrollMonth.FirstDate.Year
            Else
                lnYear = pmEmployee.StartDate.Year
            End If

            ' A salary of Nothing makes the comparison Nothing, which the If treats as False, so
            ' the budget is skipped. It is also skipped for zero salary, when the caller passes
            ' False, or when the property does not check against job budgets.
            If pmValidateSalary AndAlso pmEmployee.CurrentBasicSalary > 0 Then
                If loProperty.HRSetup.CheckAgainstJobBudgets Then
                    ' Both the employee's currency and the payroll master currency are passed,
                    ' together with the current payroll month.
                    ValidateBudget(pmEmployee.ClusterCode, pmEmployee.PropertyCode, lnYear, pmEmployee.UnitID.Value, pmEmployee.OccupationCode, pmEmployee.EmployeeNumber, pmEmployee.CurrentBasicSalary.Value, pmEmployee.CurrencyCode, loProperty.PayrollSetup.MasterCurrencyCode, loCurrentPayrollMonth, True, True)
                End If
            End If

            If .EmployeeStateCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.EmployeeStateCode))
            End If

            ' Both parts of the payroll unit are required: the property code must be present, and
            ' below a PayrollUnitID of zero counts as not entered.
            If .PayrollUnitPropertyCode Is Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.PayrollUnitPropertyCode))
            End If

            If pmEmployee.PayrollUnitID = 0 Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.Employee) T.PayrollUnitID))
            End If

        End With
    End Sub

#End Region

End Class
End Namespace
