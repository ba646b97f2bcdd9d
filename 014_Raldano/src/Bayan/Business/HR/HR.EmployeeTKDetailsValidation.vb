' Validates an employee record before it is saved: the main timekeeping details, off days,
' vacation entitlements and contract dates. The checks throw a specific exception at the first
' broken rule, so a caller sees one failure at a time, and later checks rely on earlier ones
' having passed. Reference data comes through GetST() and GetInstant(), and payroll months come
' from helpers elsewhere in the HR partial class. Each vacation entitlement is passed to
' ValidateEmployeeVacationEntitlement as an add or an update, depending on whether the stored
' employee already has a matching entitlement.
Imports Raldano.Bayan.Business.Base.Constants
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Reflection
Imports System.Transactions
Imports Raldano.Bayan.Business.Base
Imports Raldano.Core

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.HR.IHR


        ''' <summary>
        ''' Checks run in a fixed order. Later lookups depend on earlier required-field checks:
        ''' UnitID and OccupationCode are confirmed non-null before GetUnitOccupation is called, and
        ''' GradeCode before GetOccupationGrade.
        ''' </summary>
        Private Sub ValidateTKMainDetails(pmTransType As TransTypeEnum, pmEmployee As Entities.Employee, pmValidateSalary As Boolean)
            With pmEmployee

                ' This list is used only for the duplicate employee-number check when adding a new
                ' employee.
                Dim lvEmployees As IQueryable(Of Employee) = GetEmployees(pmEmployee.ClusterCode, pmEmployee.PropertyCode, True)
                Dim lvProperty As [Property] = GetST().GetProperty(pmEmployee.ClusterCode, pmEmployee.PropertyCode)

                If pmTransType = TransTypeEnum.AddNew Then
                    ' Only AddNew checks for duplicates, because on an update the stored copy of
                    ' the same employee would always match its own number.
                    If lvEmployees.Where(Function(x) x.EmployeeNumber = pmEmployee.EmployeeNumber).Count > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Employee) T.EmployeeNumber))
                    End If
                End If

                If .EmployeeTypeCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Function(T As Employee) T.EmployeeTypeCode))
                End If

                Select Case pmTransType
                    Case TransTypeEnum.AddNew
                        ' Deriving the TK number from the employee number is allowed only when the
                        ' cluster has at most one property. A count of two or more throws before
                        ' any number is built.
                        If lvProperty.AttendanceSetup.UseEmployeeNumberAsTKNumberByDefault = True Then
                            If GetST().GetProperties(.ClusterCode).Count > 1 Then
                                Throw New EmployeeNumberCanNotBeUsedAsTKNumberException
                            End If

                            ' The default TK number is built from the employee number and the
                            ' property's configured TKNumberSize. An empty result skips
                            ' ValidateTKNumber entirely.
                            Dim lvTKNumber As String = GetDefaultTKNumber(.EmployeeNumber, lvProperty.AttendanceSetup.TKNumberSize)

                            If lvTKNumber <> "" Then
                                ValidateTKNumber(.ClusterCode, lvTKNumber, .EmployeeNumber)
                            End If

                        End If
                End Select

                If String.IsNullOrEmpty(.EmployeeName1) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName1))
                End If

                If String.IsNullOrEmpty(.EmployeeName4) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.EmployeeName4))
                End If

                ' Both flags are computed before the start date check below, and they decide
                ' whether the start date is validated at all.
                Dim lvCurrentEmployeeHasMonthlyPayrollInClosedMonth As Boolean = GetST().EmployeeHasMonthlyPayrollInClosedMonth(pmEmployee)
                Dim lvHasUnPostedRehireTransaction As Boolean = EmployeeHasUnPostedRehireTransaction(.ClusterCode, .PropertyCode, .EmployeeNumber)

                ' A DateTime compared with Nothing tests for the type's default value, so an unset
                ' start date is rejected here.
                If .StartDate = Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime)(Function(T) T.StartDate))
                End If

                Dim lvLastClosedPayrollMonth As PayrollMonth = GetLastClosedPayrollMonth(.ClusterCode, .PropertyCode)
                Dim lvCurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(.ClusterCode, .PropertyCode)

                ' Select Case True takes the first case that is true. Start date validation is
                ' skipped only when the employee already has monthly payroll in a closed month and
                ' has no unposted rehire. For example, True/False skips the check, while True/True
                ' or False/anything runs it.
                Select Case True
                    Case lvCurrentEmployeeHasMonthlyPayrollInClosedMonth = True AndAlso lvHasUnPostedRehireTransaction = False
                        'Do Nothing
                    Case Else
                        ' Only EmployeeStartDateInPreviousPayrollMonthException is caught and
                        ' ignored, so a start date in an earlier payroll month is tolerated. Any
                        ' other exception from ValidateEmployeeStartDate still propagates.
                        Try

                            ValidateEmployeeStartDate(.ClusterCode, .PropertyCode, .EmployeeNumber, .StartDate, lvLastClosedPayrollMonth, lvCurrentPayrollMonth)

                        Catch ex As EmployeeStartDateInPreviousPayrollMonthException

                        End Try

                End Select


                If .UnitID Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.UnitID))
                End If

                If .OccupationCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.OccupationCode))
                End If

                Dim lvUnitOccupation As UnitOccupation = GetST().GetUnitOccupation(.ClusterCode, .PropertyCode, .UnitID, .OccupationCode)

                ' A missing or inactive unit-occupation link fails. The unit and occupation are
                ' looked up here only to put their names into the exception message.
                If lvUnitOccupation Is Nothing OrElse lvUnitOccupation.Active = False Then
                    Dim lvAdminUnit As AdminUnit = GetST().GetAdminUnit(.ClusterCode, .PropertyCode, .UnitID)
                    Dim lvOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveUnitOccupationLinkException(lvAdminUnit.UnitName, lvOccupation.OccupationName)
                End If


                If .GradeCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GradeCode))
                End If

                ' The grade must have an active link to the employee's occupation, not just exist
                ' on its own.
                Dim lvOccupationGrade As OccupationGrade = GetST().GetOccupationGrade(.ClusterCode, .PropertyCode, .GradeCode, .OccupationCode)

                If lvOccupationGrade Is Nothing OrElse lvOccupationGrade.Active = False Then
                    Dim lvGrade As Grade = GetST().GetGrade(.ClusterCode, .PropertyCode, .GradeCode)
                    Dim lvOccupation As Occupation = GetST().GetOccupation(.ClusterCode, .PropertyCode, .OccupationCode)

                    Throw New NoActiveOccupationGradeLinkException(lvGrade.GradeName, lvOccupation.OccupationName)
                End If

                If .DefaultShiftCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.DefaultShiftCode))
                End If

                If .GenderCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.GenderCode))
                End If

                If .MaritalStateCode Is Nothing Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.MaritalStateCode))
                End If

                If .BirthDate = Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime)(Function(T) T.BirthDate))
                End If

                ' The birth date must be strictly earlier than the start date, so equal dates also
                ' throw. StartDate was already checked above to be set.
                If .BirthDate >= .StartDate Then
                    Throw New EmployeeBirthDateGreaterThanOrEqualEmployeeStartDateException
                End If

            End With
        End Sub

        ''' <summary>
        ''' The attendance rules come down to the off-day checks in ValidateOffDays.
        ''' </summary>
        Private Sub ValidateAttendaceDetails(pmTransType As TransTypeEnum, pmEmployee As Entities.Employee)
            With pmEmployee
                If .AttendanceRecord = True Then

                End If



                ValidateOffDays(pmEmployee)
            End With

        End Sub

        ''' <summary>
        ''' Off days must be either both set or both empty. Setting only one of them throws on the
        ''' missing one.
        ''' </summary>
        Private Sub ValidateOffDays(pmEmployee As Entities.Employee)
            With pmEmployee
                If .OffDay1 IsNot Nothing AndAlso .OffDay2 Is Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay2))
                End If

                If .OffDay2 IsNot Nothing AndAlso .OffDay1 Is Nothing Then
                    Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay1))
                End If

                ' Two equal off days throw unless one of them is 7. For example, 3 and 3 fails,
                ' but 7 and 7 passes.
                If .OffDay1 IsNot Nothing AndAlso .OffDay2 IsNot Nothing Then
                    If .OffDay1 <> 7 AndAlso .OffDay2 <> 7 Then
                        If .OffDay1 = .OffDay2 Then
                            Throw New OffDaysCanNotBeTheSameException
                        End If
                    End If


                    ' When OffDay1 is 7, OffDay2 must also be 7. For example, 7 with 2 fails on
                    ' OffDay2, while 2 with 7 passes, because this rule checks only OffDay1.
                    If .OffDay1 = 7 AndAlso .OffDay2 <> 7 Then
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.OffDay2))
                    End If
                End If
            End With
        End Sub

        ''' <summary>
        ''' The stored employee is loaded so that each incoming entitlement can be classified.
        ''' Matching is on EntitlementPeriodID together with VacationTypeCode. An empty incoming
        ''' collection validates nothing.
        ''' </summary>
        Private Sub ValidateEmployeeVacationEntitlements(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String, pmEmployeeVacationEntitlements As ICollection(Of EmployeeVacationEntitlement))
            Dim lvEmployee As Employee = GetInstant().GetEmployee(pmClusterCode, pmPropertyCode, pmEmployeeNumber)

            If lvEmployee IsNot Nothing Then
                Dim lvEmployeeVacationEntitlements As ICollection(Of EmployeeVacationEntitlement)

                lvEmployeeVacationEntitlements = lvEmployee.EmployeeVacationEntitlements

                For Each lvEmployeeVacationEntitlement As EmployeeVacationEntitlement In pmEmployeeVacationEntitlements
                    ' No stored entitlement with the same period and vacation type means the entry
                    ' is validated as AddNew. A match means it is validated as Update.
                    If lvEmployeeVacationEntitlements.Any(Function(T) T.EntitlementPeriodID = lvEmployeeVacationEntitlement.EntitlementPeriodID AndAlso T.VacationTypeCode = lvEmployeeVacationEntitlement.VacationTypeCode) = False Then
                        ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.AddNew, lvEmployeeVacationEntitlement)
                    Else
                        ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.Update, lvEmployeeVacationEntitlement)
                    End If
                Next
            Else
                ' An employee who is not yet stored has no existing entitlements, so every entry
                ' is validated as new.
                For Each lvEmployeeVacationEntitlement As EmployeeVacationEntitlement In pmEmployeeVacationEntitlements
                    ValidateEmployeeVacationEntitlement(Constants.TransTypeEnum.AddNew, lvEmployeeVacationEntitlement)
                Next
            End If
        End Sub

        ''' <summary>
        ''' Contract dates are checked only when ContractStartDate is set, so an end date without a
        ''' start date is not validated here. The contract may start on the employment start date
        ''' but not a day earlier. The end date may equal the contract start but not precede it.
        ''' </summary>
        Private Sub ValidateEmployeeContract(ByRef pmEmployee As Employee)
            With pmEmployee
                If .ContractStartDate IsNot Nothing Then
                    If .StartDate > .ContractStartDate Then
                        Throw New InvalidValueException(MainHelper.GetPropertyName(Of Employee, DateTime?)(Function(T) T.ContractStartDate))
                    End If

                    If .ContractEndDate IsNot Nothing Then
                        If .ContractEndDate < .ContractStartDate Then
                            Throw New EndDateLessThanStartDateException()
                        End If
                    End If
                End If
            End With
        End Sub

    End Class

End Namespace
