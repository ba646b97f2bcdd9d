' Supplies one part of the partial HR class's implementation of IHR, binding each member below to
' its interface member through an Implements clause. Every member here throws
' NotImplementedException as its first and only statement, before any argument is read. As a
' result, no parameter, ByRef slot, Commit flag or data store is touched, and callers get an
' exception rather than a default value. This part of the class holds no fields and shares no
' state between members, so the order of calls makes no difference. Several IHR overloads are
' bound side by side here, and VB chooses among them at compile time by the number and types of
' the arguments.
Imports System.ServiceModel
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Entities.Extensions.WFRequests
Imports Raldano.Daltedex.Interfaces.HR

' Members of IHR that no code of the project calls and that no other file implements.
Namespace Daltedex.Business.HR
    Partial Public Class HR

#Region "Not implemented in the first commit"

        ''' <summary>
        ''' HRBlocked returns a Boolean, but because the body throws, a caller never receives False
        ''' as a fallback. Code that branches on the result reaches neither branch unless it catches
        ''' NotImplementedException first.
        ''' </summary>
        Public Function HRBlocked(ClusterCode As String, PropertyCode As String, LogedinUserID As Integer) As Boolean Implements IHR.HRBlocked
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Unlike HRBlocked, this signature carries no user ID. The two are separate IHR members,
        ''' each bound by its own Implements clause, so changing one leaves the other as it is.
        ''' </summary>
        Public Function HumanResourcesBlocked(ClusterCode As String, PropertyCode As String) As Boolean Implements IHR.HumanResourcesBlocked
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' BlockHumanResources and ReleaseHumanResources share no state in this class part. A Block
        ''' call raises before anything is recorded, so a following Release call has nothing to
        ''' reverse and raises in the same way.
        ''' </summary>
        Public Sub BlockHumanResources(ClusterCode As String, PropertyCode As String, UserID As Integer) Implements IHR.BlockHumanResources
            Throw New NotImplementedException()
        End Sub

        Public Sub ReleaseHumanResources(ClusterCode As String, PropertyCode As String, UserID As Integer) Implements IHR.ReleaseHumanResources
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UserID is declared String here, while most list members below declare it Integer. The
        ''' parameter types must keep matching IHR.GetEmployeesBasicView exactly, or the Implements
        ''' clause no longer binds.
        ''' </summary>
        Public Function GetEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As String, IncludeArchived As Boolean) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetEmployeesBasicView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeSummarizedMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails Implements IHR.GetEmployeeSummarizedMainDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Although the return type is IQueryable, the exception is raised by the call itself and
        ''' is not deferred to enumeration. A Try block placed only around a later ToList or For
        ''' Each therefore does not catch it.
        ''' </summary>
        Public Function GetEmployeesWithMonthlyPaymentDuration(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployeesWithMonthlyPaymentDuration
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Among the employee queries here, this one takes only a cluster code. A ClusterCode of
        ''' Nothing, an empty string or a real code all reach the same Throw.
        ''' </summary>
        Public Function GetCurrentEmployeesByClusterCode(ClusterCode As String) As IQueryable(Of Entities.Employee) Implements IHR.GetCurrentEmployeesByClusterCode
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrentEmployees(ClusterCode As String, PropertyCode As String) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetCurrentEmployees
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' IncludeArchived has no effect: True and False both end in the same exception. The
        ''' ByUserID variant below behaves the same way.
        ''' </summary>
        Public Function GetTerminatedEmployees(ClusterCode As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetTerminatedEmployees
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrentEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetCurrentEmployeesByUserID
            Throw New NotImplementedException()
        End Function

        Public Function GetTerminatedEmployeesByUserID(ClusterCode As String, PropertyCode As String, UserID As Integer, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetTerminatedEmployeesByUserID
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The BasicView members that follow (current, terminated and archived, plus their ByUnitID
        ''' forms) return List(Of BasicDetails) rather than IQueryable. Each one throws before
        ''' building a list, so a caller never gets an empty list it could safely loop over.
        ''' </summary>
        Public Function GetCurrentEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetCurrentEmployeesBasicView
            Throw New NotImplementedException()
        End Function

        Public Function GetTerminatedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetTerminatedEmployeesBasicView
            Throw New NotImplementedException()
        End Function

        Public Function GetArchivedEmployeesBasicView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetArchivedEmployeesBasicView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' UnitID is not range-checked. Zero, negative and unknown unit IDs all lead to the same
        ''' NotImplementedException, as in the terminated and archived ByUnitID forms that follow.
        ''' </summary>
        Public Function GetCurrentEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetCurrentEmployeesBasicViewByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetTerminatedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetTerminatedEmployeesBasicViewByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetArchivedEmployeesBasicViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetArchivedEmployeesBasicViewByUnitID
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The View members from here through GetArchivedEmployeesViewByUnitID return
        ''' SummarizedMainDetails lists instead of BasicDetails. Their parameter lists otherwise
        ''' mirror the BasicView family, so a call that compiles against one family compiles against
        ''' the other with only the result type changed.
        ''' </summary>
        Public Function GetCurrentEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetCurrentEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetTerminatedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetTerminatedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetArchivedEmployeesView(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetArchivedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetCurrentEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetCurrentEmployeesViewByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetTerminatedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetTerminatedEmployeesViewByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetArchivedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, UserID As Integer, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetArchivedEmployeesViewByUnitID
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The two Boolean switches give four combinations, for example IncludeArchived True with
        ''' IncludeChildrenAdminUnitEmployees False. All four throw identically, and UnitID is never
        ''' looked up.
        ''' </summary>
        Public Function GetEmployeesByUnitID(ClusterCode As String, PropertyCode As String, UnitID As Integer, IncludeArchived As Boolean, IncludeChildrenAdminUnitEmployees As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployeesByUnitID
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeReportingTo(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployeeReportingTo
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' LoginPassword is received but neither compared nor stored, because the Throw comes
        ''' first. A caller that treats any answer other than True as a refusal still has to catch
        ''' the exception to reach that path.
        ''' </summary>
        Public Function EmployeeCanLogin(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, LoginPassword As String) As Boolean Implements IHR.EmployeeCanLogin
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' AdminUnits is ByRef, so the signature allows the caller's variable to be replaced. This
        ''' body throws before any assignment, so the caller's variable keeps whatever reference it
        ''' held before the call, including Nothing.
        ''' </summary>
        Public Function EmployeeIsUnitHead(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, ByRef AdminUnits As List(Of Entities.Extensions.Views.Setup.Organization.AdminUnit.BasicDetails)) As Boolean Implements IHR.EmployeeIsUnitHead
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' LoginPropertyCode and PropertyCode are separate parameters, so the signature lets the
        ''' login employee's property differ from the property being queried. Neither value is read
        ''' here, nor in the ByUnitID form that follows.
        ''' </summary>
        Public Function GetRecruitedEmployeesView(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetRecruitedEmployeesView
            Throw New NotImplementedException()
        End Function

        Public Function GetRecruitedEmployeesViewByUnitID(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, UnitID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SummarizedMainDetails) Implements IHR.GetRecruitedEmployeesViewByUnitID
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' This member names its login parameter LoginEmployeePropertyCode, while the two Recruited
        ''' members above name it LoginPropertyCode. VB matches named arguments against each
        ''' member's own parameter names, so a named call must use the spelling of the member it
        ''' targets.
        ''' </summary>
        Public Function GetRecruitedEmployeesBasicDetailsView(ClusterCode As String, PropertyCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetRecruitedEmployeesBasicDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The parameter order differs from the neighbouring members: ClusterCode, then the login
        ''' employee's property and number, then the target PropertyCode. Positional callers must
        ''' follow this order, and named arguments keep the two property codes from being swapped.
        ''' </summary>
        Public Function GetEmployeesByLoginEmployeeNumber(ClusterCode As String, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, PropertyCode As String, IncludeArchived As Boolean) As IQueryable(Of Raldano.Daltedex.Entities.Employee) Implements IHR.GetEmployeesByLoginEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails Implements IHR.GetEmployeeMainDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The result is a String. A caller that obtains a number here and then passes details to
        ''' InsertEmployeeMainDetails receives an exception at this first step and never reaches the
        ''' insert.
        ''' </summary>
        Public Function GetNextEmployeeNumberByEmployeeTypeCode(ClusterCode As String, PropertyCode As String, EmployeeTypeCode As String) As String Implements IHR.GetNextEmployeeNumberByEmployeeTypeCode
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' InsertEmployeeMainDetails and UpdateEmployeeMainDetails take the whole MainDetails view
        ''' plus a UserID. A view passed as Nothing raises the same NotImplementedException as a
        ''' fully filled one.
        ''' </summary>
        Public Sub InsertEmployeeMainDetails(MainDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer) Implements IHR.InsertEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeMainDetails(MainDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MainDetails, UserID As Integer) Implements IHR.UpdateEmployeeMainDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Salary is a Decimal, so callers pass exact amounts without floating-point rounding.
        ''' CurrencyCode is not checked, and the Boolean result is never produced.
        ''' </summary>
        Public Function SalaryIsUnderMinimumWage(ClusterCode As String, PropertyCode As String, CurrencyCode As String, Salary As Decimal) As Boolean Implements IHR.SalaryIsUnderMinimumWage
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' ValidateEmployeeSalary is a Sub, so its only way to report is by throwing. A caller that
        ''' catches a general Exception around it would read this NotImplementedException as a
        ''' failed salary check.
        ''' </summary>
        Public Sub ValidateEmployeeSalary(Clustercode As String, PropertyCode As String, OriginalCurrenctBasicSalary As Decimal, EmployeeTypeCode As String, CurrentBasicSalary As Decimal, UserID As Integer) Implements IHR.ValidateEmployeeSalary
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeCheckListView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.CheckList) Implements IHR.GetEmployeeCheckListView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' UpdateEmployeeCheckList takes only the list, with no cluster or property codes. An empty
        ''' list, a Nothing list and a full list all throw the same way.
        ''' </summary>
        Public Sub UpdateEmployeeCheckList(EmployeeCheckListView As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.CheckList)) Implements IHR.UpdateEmployeeCheckList
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' PersonalInforamtion is the name the return type is declared with. The signature has to
        ''' use that exact type name to bind, and UpdateEmployeePersonalInformation below takes the
        ''' same type.
        ''' </summary>
        Public Function GetEmployeePersonalInformationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion Implements IHR.GetEmployeePersonalInformationView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateEmployeePersonalInformation(PersonalInformationView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.PersonalInforamtion) Implements IHR.UpdateEmployeePersonalInformation
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeVacationBalancesView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.VacationBalance) Implements IHR.GetEmployeeVacationBalancesView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The element type is EmployeeBank, the same as GetEmployeeBanks further down. The two are
        ''' separate interface members with different parameter keys.
        ''' </summary>
        Public Function GetEmployeeSalaryTransfersByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.EmployeeBank) Implements IHR.GetEmployeeSalaryTransfersByPropertyCode
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeSalaryTransfersView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer) Implements IHR.GetEmployeeSalaryTransfersView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Two overloads are bound to IHR.UpdateEmployeeSalaryTransfers, differing only by the
        ''' trailing ApplyUserValidation flag. A five-argument call binds to this one and a
        ''' six-argument call to the next; both throw, so neither the flag nor the list is
        ''' consulted.
        ''' </summary>
        Public Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer) Implements IHR.UpdateEmployeeSalaryTransfers
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeSalaryTransfers(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SalaryTransfers As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.SalaryTransfer), UserID As Integer, ApplyUserValidation As Boolean) Implements IHR.UpdateEmployeeSalaryTransfers
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeEducationView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Education) Implements IHR.GetEmployeeEducationView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' DegreeDocument is a Byte array passed ByVal, so only the array reference is copied and
        ''' the caller still owns the contents. Since nothing reads the array, its bytes are left
        ''' exactly as they were passed.
        ''' </summary>
        Public Sub InsertEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, CountryCode As String, DegreeCode As String, Specialty As String, Institute As String, DegreeDocument() As Byte, DegreeDocumentType As String, Commit As Boolean) Implements IHR.InsertEmployeeDegree
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The signature carries both the new DegreeYear and OriginalDegreeYear, so callers must
        ''' supply the old key year as well as the new one. Neither value is read before the Throw.
        ''' </summary>
        Public Sub UpdateEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, CountryCode As String, DegreeCode As String, Specialty As String, Institute As String, DegreeDocument() As Byte, DegreeDocumentType As String, OriginalDegreeYear As Integer, Commit As Boolean) Implements IHR.UpdateEmployeeDegree
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' Many write members here take a Commit flag. With True or False alike, nothing is staged
        ''' or saved, because the exception comes before any work.
        ''' </summary>
        Public Sub DeleteEmployeeDegree(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DegreeYear As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeDegree
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeePreviousJobsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.EmployeeProfile.PreviousJob) Implements IHR.GetEmployeePreviousJobsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' StartDate and EndDate are not compared. An EndDate earlier than StartDate raises the
        ''' same NotImplementedException, not a validation error, and the same holds for the update
        ''' below.
        ''' </summary>
        Public Sub InsertEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument() As Byte, PreviousJobDocumentType As String, Commit As Boolean) Implements IHR.InsertEmployeePreviousJob
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date, Employer As String, Occupation As String, TerminationReason As String, PreviousJobDocument() As Byte, PreviousJobDocumentType As String, OriginalStartDate As Date, Commit As Boolean) Implements IHR.UpdateEmployeePreviousJob
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' DeleteEmployeePreviousJob identifies the row by StartDate alone, while the update above
        ''' also carries OriginalStartDate. Both throw before any row is looked up.
        ''' </summary>
        Public Sub DeleteEmployeePreviousJob(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, Commit As Boolean) Implements IHR.DeleteEmployeePreviousJob
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeDependantMainDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails) Implements IHR.GetEmployeeDependantMainDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' This UpdateEmployeeMedicalInsuranceDetails overload adds LoginPropertyCode and
        ''' LoginEmployeeNumber. A one-argument overload near the end binds to the same interface
        ''' member, and VB picks between them by argument count.
        ''' </summary>
        Public Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails, LoginPropertyCode As String, LoginEmployeeNumber As String) Implements IHR.UpdateEmployeeMedicalInsuranceDetails
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeCustodyView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Custody) Implements IHR.GetEmployeeCustodyView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' TurnInDate is DateTime?, so the signature accepts Nothing for it, and the Lost flag is a
        ''' separate Boolean. No combination of the two changes the outcome.
        ''' </summary>
        Public Sub InsertEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Notes As String, TurnInDate As DateTime?, Lost As Boolean, Commit As Boolean) Implements IHR.InsertEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This scalar custody update carries OriginalCustItemCode and OriginalCustDate beside the
        ''' new values. A ByRef entity overload further down is bound to the same IHR member, and VB
        ''' chooses by the argument list.
        ''' </summary>
        Public Sub UpdateEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Notes As String, TurnInDate As DateTime?, Lost As Boolean, OriginalCustItemCode As String, OriginalCustDate As Date, Commit As Boolean) Implements IHR.UpdateEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeeCustody(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, CustItemCode As String, CustDate As Date, Commit As Boolean) Implements IHR.DeleteEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeOfficialDocumentsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument) Implements IHR.GetEmployeeOfficialDocumentsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' OfficalDocumentView is used with the spelling declared in the signature. Named-argument
        ''' callers must use it as written, since VB matches parameter names by spelling and ignores
        ''' only case.
        ''' </summary>
        Public Sub UpdateEmployeeOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean) Implements IHR.UpdateEmployeeOfficialDocument
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeDependantsOfficialDocumentsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.DependantOfficialDocumentDetails) Implements IHR.GetEmployeeDependantsOfficialDocumentsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, OfficalDocumentView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.OfficialDocument, OriginalDocumentTypeCode As String, Commit As Boolean) Implements IHR.UpdateEmployeeDependantOfficialDocument
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' DocumentTypeCode is an Integer here, while OriginalDocumentTypeCode in the update above
        ''' is a String. Each type must mirror IHR's declaration for its Implements clause to bind.
        ''' </summary>
        Public Sub DeleteEmployeeDependantOfficialDocument(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, DocumentTypeCode As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeDependantOfficialDocument
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeJobDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.JobDetails Implements IHR.GetEmployeeJobDetailsView
            Throw New NotImplementedException()
        End Function

        Public Sub UpdateEmployeeJobDetails(JobDetailsView As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.JobDetails) Implements IHR.UpdateEmployeeJobDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' IsRead is Boolean?, so it admits three values: True, False and Nothing. All three lead
        ''' to the same Throw, as in GetGeneralNotificationsView below.
        ''' </summary>
        Public Function GetEmployeeNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Views.HR.Notification.Employee) Implements IHR.GetEmployeeNotificationsView
            Throw New NotImplementedException()
        End Function

        Public Function GetGeneralNotificationsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, IsRead As Boolean?) As List(Of Views.HR.Notification.General) Implements IHR.GetGeneralNotificationsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' DismissEmployeeNotifications and DismissGeneralNotifications take lists of view items.
        ''' An empty list and Nothing both raise exactly as a non-empty list does.
        ''' </summary>
        Public Sub DismissEmployeeNotifications(EmployeeNotifications As List(Of Views.HR.Notification.Employee)) Implements IHR.DismissEmployeeNotifications
            Throw New NotImplementedException()
        End Sub

        Public Sub DismissGeneralNotifications(GeneralNotifications As List(Of Views.HR.Notification.General)) Implements IHR.DismissGeneralNotifications
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UpdateEmployeeNotificationsState and ProcessEvents take only cluster and property codes.
        ''' Repeated calls each raise, and since this class part holds no state, no progress carries
        ''' over from one call to the next.
        ''' </summary>
        Public Sub UpdateEmployeeNotificationsState(ClusterCode As String, PropertyCode As String) Implements IHR.UpdateEmployeeNotificationsState
            Throw New NotImplementedException()
        End Sub

        Public Sub ProcessEvents(ClusterCode As String, PropertyCode As String) Implements IHR.ProcessEvents
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeesForTickets(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetEmployeesForTickets
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeTerminationsByPropertyCode(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.CareerTermination) Implements IHR.GetEmployeeTerminationsByPropertyCode
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' Propertycode differs from PropertyCode only in case. VB identifiers are
        ''' case-insensitive, so named arguments bind either way.
        ''' </summary>
        Public Function GetEmployeeTerminations(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As IQueryable(Of Entities.CareerTermination) Implements IHR.GetEmployeeTerminations
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeRehires(ClusterCode As String, Propertycode As String, EmployeeNumber As String) As IQueryable(Of Entities.CareerTermination) Implements IHR.GetEmployeeRehires
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' TerminateEmployee takes three dates and four Boolean flags, and none are checked against
        ''' one another. For example, a TerminationDate later than TerminationCalculationDate simply
        ''' throws, and EligibelForRehiring is used with the spelling given here.
        ''' </summary>
        Public Sub TerminateEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TerminationDate As Date, InformDate As Date, TerminationCalculationDate As Date, TerminationReasonCode As String, TerminationNotes As String, InternalRelocation As Boolean, ExternalRelocation As Boolean, Voluntary As Boolean, EligibelForRehiring As Boolean, UserID As Integer) Implements IHR.TerminateEmployee
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' TerminateEmployee records nothing in this class part, so UnTerminateEmployee has no
        ''' earlier termination to act on here. It throws independently of any previous call.
        ''' </summary>
        Public Sub UnTerminateEmployee(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, UserID As Integer) Implements IHR.UnTerminateEmployee
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeCustodyForTermination(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.Custody) Implements IHR.GetEmployeeCustodyForTermination
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' AnonymousTypes.EmployeeShortView resolves through the imported
        ''' Raldano.Daltedex.Entities.Extensions namespace. The same applies to the untermination
        ''' list below, which uses that element type too.
        ''' </summary>
        Public Function GetEmployeesForTermination(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of AnonymousTypes.EmployeeShortView) Implements IHR.GetEmployeesForTermination
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesForUnTermination(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of AnonymousTypes.EmployeeShortView) Implements IHR.GetEmployeesForUnTermination
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesForVacations(ClusterCode As String, PropertyCode As String, UserID As Integer) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetEmployeesForVacations
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The result is a List(Of Integer). Callers never receive an empty list; they receive the
        ''' exception.
        ''' </summary>
        Public Function GetEmployeeVacationYears(ClusterCode As String, PropertyCode As String) As List(Of Integer) Implements IHR.GetEmployeeVacationYears
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeRegularVacations(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeVacation) Implements IHR.GetEmployeeRegularVacations
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' New dates are typed DateTime and original dates are typed Date. In VB these are the same
        ''' System.DateTime type, so no conversion happens between them; OriginalAdjustmentFlag is a
        ''' String even though Adjustment is a Boolean.
        ''' </summary>
        Public Sub UpdateEmployeeVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, Adjustment As Boolean, Credit As Boolean, VacationDays As Decimal, Description As String, OriginalAdjustmentFlag As String, OriginalStartDate As Date, OriginalEndDate As Date, UserID As Integer, Commit As Boolean) Implements IHR.UpdateEmployeeVacation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The prepayment vacation members are tied together by PrepaymentID for insert and update.
        ''' Delete, below, is keyed by VacationTypeCode and StartDate with no EndDate or
        ''' PrepaymentID.
        ''' </summary>
        Public Sub InsertEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean) Implements IHR.InsertEmployeePrepaymentVacation
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, EndDate As DateTime, VacationDays As Decimal, Description As String, PrepaymentID As Integer, UserID As Integer, Commit As Boolean) Implements IHR.UpdateEmployeePrepaymentVacation
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeePrepaymentVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, VacationTypeCode As String, StartDate As DateTime, UserID As Integer, Commit As Boolean) Implements IHR.DeleteEmployeePrepaymentVacation
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This UpdateEmployeeVacationEntitlement overload takes the login employee's property and
        ''' number. A two-argument overload at the end binds to the same IHR member, and VB picks
        ''' one by argument count.
        ''' </summary>
        Public Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement, LoginEmployeePropertyCode As String, LoginEmployeeNumber As String, Commit As Boolean) Implements IHR.UpdateEmployeeVacationEntitlement
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeRecognitionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Recognition) Implements IHR.GetEmployeeRecognitionsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' WarningRequest and RecognitionRequest resolve through the WFRequests import.
        ''' PostTerminationRequest writes WFRequests.TerminationRequest in qualified form, which
        ''' resolves through the Extensions import to the same namespace.
        ''' </summary>
        Public Sub PostWarningRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, WarningRequest As WarningRequest, Commit As Boolean) Implements IHR.PostWarningRequest
            Throw New NotImplementedException()
        End Sub

        Public Sub PostRecognitionRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, RecognitionRequest As RecognitionRequest, Commit As Boolean) Implements IHR.PostRecognitionRequest
            Throw New NotImplementedException()
        End Sub

        Public Sub PostTerminationRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, TerminationRequest As WFRequests.TerminationRequest, TerminationCalculationDate As DateTime, UserID As Integer, Commit As Boolean) Implements IHR.PostTerminationRequest
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' PublicHolidaysRequest and StatesChangeRequest, below, are used as the types are named.
        ''' PostPublicHolidayWorkRequest is the only Post member here with no EmployeeNumber
        ''' parameter.
        ''' </summary>
        Public Sub PostPublicHolidayWorkRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, PublicHolidayWorkRequest As PublicHolidaysRequest, VacationTypeCode As String, UserID As Integer, Commit As Boolean) Implements IHR.PostPublicHolidayWorkRequest
            Throw New NotImplementedException()
        End Sub

        Public Sub PostSalaryTransferRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, SalaryTransferRequest As SalaryTransferRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostSalaryTransferRequest
            Throw New NotImplementedException()
        End Sub

        Public Sub PostStatusChangeRequest(ClusterCode As String, PropertyCode As String, RequestID As Integer, EmployeeNumber As String, StatusChangeRequest As StatesChangeRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostStatusChangeRequest
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This member puts EmployeeNumber before RequestID, the reverse of the other Post members.
        ''' Positional callers must follow this order.
        ''' </summary>
        Public Sub PostChangePersonalInformationRequest(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, RequestID As Integer, ChangePersonalInformationsRequest As ChangePersonalInformationsRequest, UserID As Integer, Commit As Boolean) Implements IHR.PostChangePersonalInformationRequest
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeMovementsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Movement) Implements IHR.GetEmployeeMovementsView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeMovementsViewByMovementTypeID(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, MovementTypeID As Integer) As List(Of Views.HR.Transactions.Movement) Implements IHR.GetEmployeeMovementsViewByMovementTypeID
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' GetEmployeeMovement is keyed by ClusterCode and MovementID only, with no property code
        ''' or employee number. DeleteEmployeeMovement below uses the same two keys.
        ''' </summary>
        Public Function GetEmployeeMovement(ClusterCode As String, MovementID As Integer) As Entities.EmployeeMovement Implements IHR.GetEmployeeMovement
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The GetLast members return value types or Integer?. A Decimal result here never defaults
        ''' to zero; the caller gets the exception instead.
        ''' </summary>
        Public Function GetLastEmployeeSalary(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Decimal Implements IHR.GetLastEmployeeSalary
            Throw New NotImplementedException()
        End Function

        Public Function GetLastEmployeeAllowanceAmount(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AllowanceCode As String) As Decimal Implements IHR.GetLastEmployeeAllowanceAmount
            Throw New NotImplementedException()
        End Function

        Public Function GetLastEmployeeContractMaritalState(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Entities.MaritalState Implements IHR.GetLastEmployeeContractMaritalState
            Throw New NotImplementedException()
        End Function

        Public Function GetLastEmployeeTicketDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Views.HR.EmployeeProfile.TicketDetails Implements IHR.GetLastEmployeeTicketDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The Integer? return type allows Nothing, but this member returns neither Nothing nor a
        ''' number.
        ''' </summary>
        Public Function GetLastEmployeeDependantMonthsPerTicketEntitlement(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer) As Integer? Implements IHR.GetLastEmployeeDependantMonthsPerTicketEntitlement
            Throw New NotImplementedException()
        End Function

        Public Function GetLastEmployeeEligibilityForBonus(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Boolean Implements IHR.GetLastEmployeeEligibilityForBonus
            Throw New NotImplementedException()
        End Function

        Public Function GetLastEmployeeServiceChargeDetailsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As Payroll.EmployeeProfile.ServiceChargeDetails Implements IHR.GetLastEmployeeServiceChargeDetailsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' InsertEmployeeMovement, UpdateEmployeeMovement and DeleteEmployeeMovement each have a
        ''' second overload with a trailing Commit, further down. A call without Commit binds to
        ''' these, a call with it binds to the later ones, and both throw.
        ''' </summary>
        Public Sub InsertEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer) Implements IHR.InsertEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer) Implements IHR.UpdateEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer) Implements IHR.DeleteEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' PropertyCode and EmployeePropertyCode are separate inputs alongside LoginEmployeeNumber
        ''' and EmployeeNumber. None of the four is read before the Throw.
        ''' </summary>
        Public Function GetUsedMovementTypesByLoginEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeePropertyCode As String, LoginEmployeeNumber As String, EmployeeNumber As String) As IQueryable(Of Entities.MovementType) Implements IHR.GetUsedMovementTypesByLoginEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Sub InsertEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer, Commit As Boolean) Implements IHR.InsertEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeMovement(EmployeeMovement As Entities.EmployeeMovement, UserID As Integer, Commit As Boolean) Implements IHR.UpdateEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeeMovement(ClusterCode As String, MovementID As Integer, UserID As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeMovement
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeSuspensionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Suspension) Implements IHR.GetEmployeeSuspensionsView
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' EndDate is Date?, so the signature allows Nothing as an open end.
        ''' UpdateEmployeeSuspension below adds SuspensionID as its key; both raise the same
        ''' exception.
        ''' </summary>
        Public Sub InsertEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, StartDate As Date, EndDate As Date?, UserID As Integer) Implements IHR.InsertEmployeeSuspension
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeSuspension(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, SuspensionID As Integer, StartDate As Date, EndDate As Date?, UserID As Integer) Implements IHR.UpdateEmployeeSuspension
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeePrepaymentsViewForReturnFromVacation(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.HR.Transactions.Prepayment) Implements IHR.GetEmployeePrepaymentsViewForReturnFromVacation
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeePrepayment(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer) As Entities.EmployeePrepayment Implements IHR.GetEmployeePrepayment
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' ActualReturnDate is a plain Date, so callers cannot pass Nothing as a missing date. The
        ''' prepayment identified by PrepaymentID is left as it was.
        ''' </summary>
        Public Sub UpdateEmployeePrepaymentActualReturnDate(ClusterCode As String, PropertyCode As String, PrepaymentID As Integer, ActualReturnDate As Date, UserID As Integer) Implements IHR.UpdateEmployeePrepaymentActualReturnDate
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UserID is a String here, like GetEmployeesBasicView above. OvertimeDate is a DateTime,
        ''' which is the same type as Date.
        ''' </summary>
        Public Function GetEmployeesBasicViewForOvertimeSheet(ClusterCode As String, PropertyCode As String, OvertimeDate As DateTime, UserID As String) As List(Of Views.HR.EmployeeProfile.BasicDetails) Implements IHR.GetEmployeesBasicViewForOvertimeSheet
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' This member and GetOvertimeSheetViewByDocumentNumber, below, have identical parameter
        ''' lists and result types. They are still distinct IHR members, so each needs its own
        ''' Implements clause.
        ''' </summary>
        Public Function GetEmployeesOvertimeDocumentSheetView(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IHR.GetEmployeesOvertimeDocumentSheetView
            Throw New NotImplementedException()
        End Function

        Public Function GetOvertimeSheetViewByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, UserID As Integer) As List(Of Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets.Overtime) Implements IHR.GetOvertimeSheetViewByDocumentNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' InsertOvertime and InsertTimeKeepingOvertime differ only by TKPostingID. OvertimeRate
        ''' and OvertimeHours are Decimals and are never multiplied or stored here.
        ''' </summary>
        Public Sub InsertOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean) Implements IHR.InsertOvertime
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertTimeKeepingOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, TKPostingID As Integer, UserID As Integer, Commit As Boolean) Implements IHR.InsertTimeKeepingOvertime
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UpdateOvertime takes both OriginalEmployeeNumber and NewEmployeeNumber, so callers
        ''' supply the old row key and the new value together. Neither is read.
        ''' </summary>
        Public Sub UpdateOvertime(ClusterCode As String, PropertyCode As String, PayMonth As String, OvertimeDate As DateTime, DocumentNumber As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String, OvertimeTypeCode As String, OvertimeRate As Decimal, OvertimeHours As Decimal, Accrued As Boolean, UserID As Integer, Commit As Boolean) Implements IHR.UpdateOvertime
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteOvertime(ClusterCode As String, PropertyCode As String, OvertimeDate As DateTime, DocumentNumber As String, EmployeeNumber As String, UserID As Integer, Commit As Boolean) Implements IHR.DeleteOvertime
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' EmployeeList is a List(Of String), and neither duplicates nor Nothing entries are
        ''' checked. RetractAttendanceSheet, below, takes the same list shape without a
        ''' DocumentNumber.
        ''' </summary>
        Public Sub PostAttendanceSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.PostAttendanceSheet
            Throw New NotImplementedException()
        End Sub

        Public Sub RetractAttendanceSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.RetractAttendanceSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' PostOvertimeSheetInOneDate carries a single OvertimeDate in addition to the StartDate to
        ''' EndDate range. PostOvertimeSheetDayByDay, below, has only the range.
        ''' </summary>
        Public Sub PostOvertimeSheetInOneDate(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, OvertimeDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.PostOvertimeSheetInOneDate
            Throw New NotImplementedException()
        End Sub

        Public Sub PostOvertimeSheetDayByDay(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, DocumentNumber As String, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.PostOvertimeSheetDayByDay
            Throw New NotImplementedException()
        End Sub

        Public Sub PostLaborerExtraHoursSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeList As List(Of String), UserID As Integer, Commit As Boolean) Implements IHR.PostLaborerExtraHoursSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This SaveCreditVacationSheet overload has ten parameters, with ModuleName before Commit,
        ''' and a nine-parameter overload further down lacks ModuleName. CreditSheet is a
        ''' Dictionary(Of Date, String), so each date can appear at most once as a key.
        ''' </summary>
        Public Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String, CreditSheet As Dictionary(Of Date, String), UserID As Integer, ModuleName As String, Commit As Boolean) Implements IHR.SaveCreditVacationSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The result is a String. Callers that number posting documents with it get the exception
        ''' before any document number is issued.
        ''' </summary>
        Public Function GetNextPostingDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String) As String Implements IHR.GetNextPostingDocumentNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' AdjustmentFlag is a String here, as in OriginalAdjustmentFlag above, rather than a
        ''' Boolean. The StartDate to EndDate range is not validated.
        ''' </summary>
        Public Function GetEmployeeVacationsOnPeriod(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AdjustmentFlag As String, StartDate As Date, EndDate As Date) As IQueryable(Of Entities.EmployeeVacation) Implements IHR.GetEmployeeVacationsOnPeriod
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' GetEmployeeOffDaysOnPeriod takes an Employee entity instead of cluster, property and
        ''' number keys. A Nothing entity raises the same NotImplementedException.
        ''' </summary>
        Public Function GetEmployeeOffDaysOnPeriod(pmEmployee As Entities.Employee, pmStartDate As Date, pmEndDate As Date) As List(Of Date) Implements IHR.GetEmployeeOffDaysOnPeriod
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesByOccupationCode(ClusterCode As String, pmPropertyCode As String, pmOccupationCode As String, pmIncludeArchived As Boolean) As IQueryable(Of Entities.Employee) Implements IHR.GetEmployeesByOccupationCode
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' GetEmployeeBanks returns EmployeeBank entities, while GetEmployeeBanksByEmployeeNumber,
        ''' below, returns AnonymousTypes.EmployeeBanks for the same three keys. Callers choose by
        ''' the element type they need.
        ''' </summary>
        Public Function GetEmployeeBanks(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Entities.EmployeeBank) Implements IHR.GetEmployeeBanks
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeBanksByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.Extensions.AnonymousTypes.EmployeeBanks) Implements IHR.GetEmployeeBanksByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetBanks(pmClusterCode As String, pmPropertyCode As String) As IQueryable(Of Entities.Bank) Implements IHR.GetBanks
            Throw New NotImplementedException()
        End Function

        Public Function GetBankBranchesByBankCode(pmClusterCode As String, pmPropertyCode As String, pmBankCode As String) As IQueryable(Of Entities.BankBranch) Implements IHR.GetBankBranchesByBankCode
            Throw New NotImplementedException()
        End Function

        Public Function GetBankBranchs(ClusterCode As String, PropertyCode As String) As IQueryable(Of Entities.BankBranch) Implements IHR.GetBankBranchs
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The element type is Object, so a caller needs a cast or late binding to reach any member
        ''' of the results. The call throws before any query exists.
        ''' </summary>
        Public Function GetEmployeeEductaions(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeEductaions
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeCustodies(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Entities.EmployeeCustody) Implements IHR.GetEmployeeCustodies
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' The entity custody overloads take pmEmployeeCustody ByRef together with Commit. Since
        ''' each throws before assigning, the caller's reference is never replaced.
        ''' </summary>
        Public Sub UpdateEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean) Implements IHR.UpdateEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean) Implements IHR.InsertEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeeCustody(ByRef pmEmployeeCustody As Entities.EmployeeCustody, Commit As Boolean) Implements IHR.DeleteEmployeeCustody
            Throw New NotImplementedException()
        End Sub

        Public Function GetEmployeeDependantsByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As IQueryable(Of Entities.EmployeeDependant) Implements IHR.GetEmployeeDependantsByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' CalculateMedicalInsuranceSharingValue takes twelve parameters, ending with the
        ''' EmployeeDependants list, and returns Decimal?. Neither a value nor Nothing is ever
        ''' returned, so a caller cannot tell "no share" apart from a result.
        ''' </summary>
        Public Function CalculateMedicalInsuranceSharingValue(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String, pmPayMonth As String, pmUpto As Date, pmMIMember As Boolean, pmMIClassCode As String, pmFamilyMI As Boolean, pmDICover As Boolean, pmOICover As Boolean, pmEmployeeShareMode As String, EmployeeDependants As List(Of Entities.EmployeeDependant)) As Decimal? Implements IHR.CalculateMedicalInsuranceSharingValue
            Throw New NotImplementedException()
        End Function

        Public Function GetRolesByClusterCode(ClusterCode As String) As IQueryable(Of Entities.Role) Implements IHR.GetRolesByClusterCode
            Throw New NotImplementedException()
        End Function

        ''' <summary>
        ''' DeleteEmployeeDependant is keyed by DependantNumber under the employee. No dependant row
        ''' is removed, whatever value Commit has.
        ''' </summary>
        Public Sub DeleteEmployeeDependant(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DependantNumber As Integer, UserID As Integer, Commit As Boolean) Implements IHR.DeleteEmployeeDependant
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertEmployeeDependantMainDetails(EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, UserID As Integer, Commit As Boolean) Implements IHR.InsertEmployeeDependantMainDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' The explicit ByVal modifiers are VB's default passing mode, so this signature passes
        ''' arguments the same way as the Insert counterpart above.
        ''' </summary>
        Public Sub UpdateEmployeeDependantMainDetails(ByVal EmployeeDependantMainDetailsView As Entities.Extensions.Views.HR.EmployeeProfile.DependantMainDetails, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.UpdateEmployeeDependantMainDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This nine-parameter SaveCreditVacationSheet overload omits ModuleName. A call with
        ''' Commit right after UserID binds here.
        ''' </summary>
        Public Sub SaveCreditVacationSheet(ClusterCode As String, PropertyCode As String, PayMonth As String, StartDate As Date, EndDate As Date, EmployeeNumber As String, CreditSheet As Dictionary(Of Date, String), UserID As Integer, Commit As Boolean) Implements IHR.SaveCreditVacationSheet
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This one-argument UpdateEmployeeMedicalInsuranceDetails overload omits the login
        ''' property and number taken by the earlier overload.
        ''' </summary>
        Public Sub UpdateEmployeeMedicalInsuranceDetails(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails) Implements IHR.UpdateEmployeeMedicalInsuranceDetails
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' UpdateEmployeeDependant takes the entity itself plus Commit, whereas the MainDetails
        ''' members above take a view and a UserID.
        ''' </summary>
        Public Sub UpdateEmployeeDependant(EmployeeDependant As Entities.EmployeeDependant, Commit As Boolean) Implements IHR.UpdateEmployeeDependant
            Throw New NotImplementedException()
        End Sub

        ''' <summary>
        ''' This two-argument UpdateEmployeeVacationEntitlement overload omits the login employee
        ''' fields. Like every member here, it throws regardless of what it is given.
        ''' </summary>
        Public Sub UpdateEmployeeVacationEntitlement(EmployeeVacationEntitlement As Entities.EmployeeVacationEntitlement, Commit As Boolean) Implements IHR.UpdateEmployeeVacationEntitlement
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class
End Namespace
