' Reads and writes an employee's medical, dental, optical and life insurance details, looks up
' medical insurance class rows by age and service years, and checks two employee fields. The read
' path loads the employee with GetEmployee and flattens its insurance fields and dependants into a
' MedicalInsuranceDetails view. The update path validates first, then loads the same employee and
' each dependant listed in the view, copies the view's values onto them, and commits everything
' with one SaveChanges call. The two class lookups return the nearest row whose age limit and
' service years are both at or above the given values.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Business.ST
Imports Raldano.Core
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' Checks ticket fields only when TicketEntitlement is set. With no entitlement, empty
        ''' class, sector or months values pass. With entitlement, class code, sector code and
        ''' months are checked in that order. The first missing one raises RequiredFieldException
        ''' carrying the property name that GetPropertyName resolves from the lambda.
        ''' </summary>
        Private Sub ValidateEmployeeTicket(ByRef pmEmployee As Employee)

            If pmEmployee.TicketEntitlement Then

                If String.IsNullOrEmpty(pmEmployee.TicketClassCode) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketClassCode))

                ElseIf String.IsNullOrEmpty(pmEmployee.TicketSectorCode) Then
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, String)(Function(T) T.TicketSectorCode))

                ElseIf Not pmEmployee.MonthsPerTicketEntitlement.HasValue OrElse pmEmployee.MonthsPerTicketEntitlement = 0 Then
                    ' A months value of zero counts as missing, just like Nothing, so an entitled
                    ' employee must have a non-zero interval.
                    Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Integer?)(Function(T) T.MonthsPerTicketEntitlement))

                End If

            End If

        End Sub

        ''' <summary>
        ''' The indemnity previous unpaid days value is required. Nothing raises
        ''' RequiredFieldException, and a negative number raises InvalidValueException. Zero and
        ''' positive values, fractional ones included, pass.
        ''' </summary>
        Private Sub ValidateIndemnityPreviousUnpaidDays(pmEmployee As Employee)

            If Not pmEmployee.IndemnityPreviousUnpaidDays.HasValue Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of Employee, Decimal?)(
                Function(T) T.IndemnityPreviousUnpaidDays))

            ElseIf pmEmployee.IndemnityPreviousUnpaidDays.HasValue AndAlso
                                   pmEmployee.IndemnityPreviousUnpaidDays.Value < 0 Then

                Throw New InvalidValueException(MainHelper.GetPropertyName(Of
                                                Employee, Decimal?)(Function(T) T.IndemnityPreviousUnpaidDays))
            End If

        End Sub


        ''' <summary>
        ''' Builds a read-only snapshot of the employee's insurance fields and one entry per
        ''' dependant. The object is detached from the entities, so editing it changes nothing until
        ''' it is passed to UpdateEmployeeMedicalInsuranceDetails. An employee with no dependants
        ''' gets an empty list rather than Nothing.
        ''' </summary>
        Public Function GetEmployeeMedicalInsuranceDetailsView(ClusterCode As String,
                                                               PropertyCode As String,
                                                               EmployeeNumber As String) As MedicalInsuranceDetails Implements _
                                                                                                                              IHR.GetEmployeeMedicalInsuranceDetailsView
            Dim vlEmployee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            Dim vlMedicalInsuranceDetails As New MedicalInsuranceDetails With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .EmployeeShare = vlEmployee.MIEmployeeShare,
                .EmployerShare = vlEmployee.MIEmployerShare,
                .CoveredByDentalInsurance = vlEmployee.DICover,
                .CoveredByLifeInsurance = vlEmployee.LifeInsurance,
                .CoveredByOpticalInsurance = vlEmployee.OICover,
                .LifeInsuranceCoverageAmount = vlEmployee.LifeInsuranceCoverageAmount,
                .LifeInsurancePolicyNumber = vlEmployee.LIPolicyNumber,
                .MedicalInsuranceClassCode = vlEmployee.MIClassCode,
                .MedicalInsuranceMember = vlEmployee.MIMember,
                .MedicalInsuranceNumber = vlEmployee.MINumber
            }

            Dim vlDependantMedicalInsuranceDetailsView As New List(Of DependantMedicalInsuranceDetails)

            ' Dependants come from the employee's EmployeeDependants collection, so the view holds
            ' exactly the dependants loaded with that employee, in the collection's order.
            For Each vlEmployeeDependant As EmployeeDependant In vlEmployee.EmployeeDependants

                ' Each entry repeats the employee's cluster, property and employee number so the
                ' update path can find the dependant again from the entry plus DependatNumber.
                Dim vlDependantMedicalInsuranceDetails As New DependantMedicalInsuranceDetails With {
                .ClusterCode = ClusterCode,
                .PropertyCode = PropertyCode,
                .EmployeeNumber = EmployeeNumber,
                .DependatNumber = vlEmployeeDependant.DependantNumber,
                .CoveredByDentalInsurance = vlEmployeeDependant.DICover,
                .CoveredByOpticalInsurance = vlEmployeeDependant.OICover,
                .FullyCoveredByEmployee = vlEmployeeDependant.FullyCoveredByEmployee,
                .FullyCoveredByEmployer = vlEmployeeDependant.FullyCoveredByEmployer,
                .MedicalInsuranceBeneficiary = vlEmployeeDependant.MIBeneficiary,
                .MedicalInsuranceBenefitDate = vlEmployeeDependant.MIBenefitDate,
                .MedicalInsuranceNumber = vlEmployeeDependant.MINumber
            }

                vlDependantMedicalInsuranceDetailsView.Add(vlDependantMedicalInsuranceDetails)

            Next

            ' The list is attached only after the loop, so the view's dependant list is built in
            ' one place and filled completely before it is exposed.
            vlMedicalInsuranceDetails.DependantMedicalInsuranceDetailsView = vlDependantMedicalInsuranceDetailsView

            Return vlMedicalInsuranceDetails

        End Function

        ''' <summary>
        ''' Writes a MedicalInsuranceDetails view back onto the stored employee and dependants.
        ''' Validation runs before any entity is touched, so a failed check leaves nothing modified.
        ''' Every field is copied as given, and Nothing overwrites an existing value.
        ''' </summary>
        Public Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As MedicalInsuranceDetails,
                                                         LoginPropertyCode As String,
                LoginEmployeeNumber As String) Implements IHR.UpdateEmployeeMedicalInsuranceDetails

            ValidateUpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails.ClusterCode,
                                                          EmployeeMedicalInsuranceDetails.PropertyCode,
                                                          EmployeeMedicalInsuranceDetails.EmployeeNumber,
                                                          LoginPropertyCode, LoginEmployeeNumber)

            ' The employee is reloaded by the keys carried in the view, not by any entity the
            ' caller may hold, so the changes land on the context-tracked instance that
            ' SaveChanges commits.
            Dim vlEmployee As Employee = GetEmployee(EmployeeMedicalInsuranceDetails.ClusterCode,
                                                     EmployeeMedicalInsuranceDetails.PropertyCode,
                                                     EmployeeMedicalInsuranceDetails.EmployeeNumber)

            vlEmployee.MIMember = EmployeeMedicalInsuranceDetails.MedicalInsuranceMember
            vlEmployee.MINumber = EmployeeMedicalInsuranceDetails.MedicalInsuranceNumber
            vlEmployee.MIClassCode = EmployeeMedicalInsuranceDetails.MedicalInsuranceClassCode
            vlEmployee.MIEmployeeShare = EmployeeMedicalInsuranceDetails.EmployeeShare
            vlEmployee.MIEmployerShare = EmployeeMedicalInsuranceDetails.EmployerShare
            vlEmployee.DICover = EmployeeMedicalInsuranceDetails.CoveredByDentalInsurance
            vlEmployee.LifeInsurance = EmployeeMedicalInsuranceDetails.CoveredByLifeInsurance
            vlEmployee.OICover = EmployeeMedicalInsuranceDetails.CoveredByOpticalInsurance
            vlEmployee.LifeInsuranceCoverageAmount = EmployeeMedicalInsuranceDetails.LifeInsuranceCoverageAmount
            vlEmployee.LIPolicyNumber = EmployeeMedicalInsuranceDetails.LifeInsurancePolicyNumber

            ' Only dependants listed in the view are updated. Dependants missing from the view
            ' keep their current values, and none are added or removed here. Each one is fetched
            ' separately by the employee keys plus its DependatNumber.
            For Each vlDependantMedicalInsuranceDetails As DependantMedicalInsuranceDetails In EmployeeMedicalInsuranceDetails.DependantMedicalInsuranceDetailsView
                Dim vlEmployeeDependant As EmployeeDependant =
                    GetEmployeeDependant(EmployeeMedicalInsuranceDetails.ClusterCode,
                            EmployeeMedicalInsuranceDetails.PropertyCode,
                            EmployeeMedicalInsuranceDetails.EmployeeNumber,
                            vlDependantMedicalInsuranceDetails.DependatNumber)
                vlEmployeeDependant.DICover = vlDependantMedicalInsuranceDetails.CoveredByDentalInsurance
                vlEmployeeDependant.OICover = vlDependantMedicalInsuranceDetails.CoveredByOpticalInsurance
                vlEmployeeDependant.FullyCoveredByEmployee = vlDependantMedicalInsuranceDetails.FullyCoveredByEmployee
                vlEmployeeDependant.FullyCoveredByEmployer = vlDependantMedicalInsuranceDetails.FullyCoveredByEmployer
                vlEmployeeDependant.MIBeneficiary = vlDependantMedicalInsuranceDetails.MedicalInsuranceBeneficiary
                vlEmployeeDependant.MIBenefitDate = vlDependantMedicalInsuranceDetails.MedicalInsuranceBenefitDate
                vlEmployeeDependant.MINumber = vlDependantMedicalInsuranceDetails.MedicalInsuranceNumber
            Next

            ' One SaveChanges call commits the employee and all dependant changes together after
            ' every assignment is done.
            SaveChanges(True)

        End Sub

        ''' <summary>
        ''' Runs the shared employee profile checks first, then the payroll-impact check. The
        ''' payroll-impact check also receives the logged-in user's property code and employee
        ''' number. Either check stops the update by throwing before any field is copied.
        ''' </summary>
        Private Sub ValidateUpdateEmployeeMedicalInsuranceDetails(ClusterCode As String,
                                                                  PropertyCode As String,
                                                                  EmployeeNumber As String,
                                                                  LoginEmployeePropertyCode As String,
                                                                  LoginEmployeeNumber As String)

            EmployeeProfileCommonValidation(ClusterCode, PropertyCode, EmployeeNumber)

            ValidateEmployeeProfileDetailsAffectPayroll(ClusterCode,
                                                        PropertyCode,
                                                        EmployeeNumber,
                                                        LoginEmployeePropertyCode,
                                                        LoginEmployeeNumber)

        End Sub

        ''' <summary>
        ''' Picks the MI class age row for the given cluster, property and class whose AgeLimit and
        ''' ServiceYears are both at least the inputs. The rows are ordered by AgeLimit, then
        ''' ServiceYears, and the lowest is taken. For example, with rows (30,5), (40,2) and
        ''' (40,10), an age of 35 and 3 service years, (30,5) fails the age test and (40,2) fails
        ''' the service test, so (40,10) is returned.
        ''' </summary>
        Public Function GetMIClassAgesByAge(pmClusterCode As String,
                                            pmPropertyCode As String,
                                            pmMIClassCode As String,
                                            pmAgeLimit As Integer,
                                            pmServiceYears As Integer) As MIClassAge

            Dim vlQuery = From A In (New MIClassAgePrst(DataContext)).GetAll
                          Where A.ClusterCode = pmClusterCode AndAlso
                                A.PropertyCode = pmPropertyCode AndAlso
                                A.MIClassCode = pmMIClassCode AndAlso
                                A.AgeLimit >= pmAgeLimit AndAlso
                                A.ServiceYears >= pmServiceYears
                          Order By A.AgeLimit, A.ServiceYears

            ' Take(1) limits the result to one row, so SingleOrDefault never throws on several
            ' matches. It returns Nothing when no row qualifies, and callers must handle that.
            Return vlQuery.Take(1).SingleOrDefault

        End Function

        ''' <summary>
        ''' Works like GetMIClassAgesByAge but also filters on the dependant code, so each dependant
        ''' type has its own age and service bands within a class. It returns the first qualifying
        ''' row by AgeLimit, then ServiceYears, or Nothing when none matches.
        ''' </summary>
        Public Function GetMIClassDependantByAge(pmClusterCode As String,
                                                pmPropertyCode As String,
                                                pmMIClassCode As String,
                                                pmDependantCode As String,
                                                pmAgeLimit As Integer,
                                                pmServiceYears As Integer) As MIClassDependant

            Dim vlQuery = From A In (New MIClassDependantPrst(DataContext)).GetAll
                          Where A.ClusterCode = pmClusterCode AndAlso
                                A.PropertyCode = pmPropertyCode AndAlso
                                A.MIClassCode = pmMIClassCode AndAlso
                                A.DependantCode = pmDependantCode AndAlso
                                A.AgeLimit >= pmAgeLimit AndAlso
                                A.ServiceYears >= pmServiceYears
                          Order By A.AgeLimit, A.ServiceYears

            Return vlQuery.Take(1).SingleOrDefault

        End Function

    End Class

End Namespace
