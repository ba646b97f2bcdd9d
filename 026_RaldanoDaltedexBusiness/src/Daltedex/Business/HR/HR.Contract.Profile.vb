Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Persistence.DBContext

' IHR members on the employee's state, work interval, start date, vacation entitlements, medical
' insurance shares and warnings that the project's code calls (HR's own movement and entitlement
' checks, PR's medical insurance recalculation, the warning request report). Where the Bayan HR
' holds the same operation they follow it, in Daltedex's types.
Namespace Daltedex.Business.HR
    Partial Public Class HR

#Region "Employee state and work interval"

        ''' <summary>
        ''' Archived before terminated, then an unposted rehire; otherwise a new employee when the
        ''' previous payroll month exists and holds no monthly payroll of his, else a current one.
        ''' </summary>
        Public Function GetEmployeeState(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As EmployeeStateEnum Implements IHR.GetEmployeeState
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Employee Is Nothing Then
                Return EmployeeStateEnum.None
            ElseIf Employee.Archived Then
                Return EmployeeStateEnum.ArchivedEmployee
            ElseIf Employee.EmployeeStateCode = "T" Then
                Return EmployeeStateEnum.TerminatedEmployee
            ElseIf EmployeeHasUnPostedRehireTransaction(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) Then
                Return EmployeeStateEnum.RehiredEmployee
            End If
            Dim CurrentPayrollMonth As PayrollMonth = GetCurrentPayrollMonth(Employee.ClusterCode, Employee.PropertyCode)
            Dim PreviousPayrollMonth As PayrollMonth = GetST().GetPreviousPayrollMonthByFirstDate(Employee.ClusterCode, Employee.PropertyCode, CurrentPayrollMonth.FirstDate)
            If PreviousPayrollMonth IsNot Nothing AndAlso Not EmployeeHasMonthlyPayroll(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber, PreviousPayrollMonth.PayMonth) Then
                Return EmployeeStateEnum.NewEmployee
            End If
            Return EmployeeStateEnum.CurrentEmployee
        End Function

        ''' <summary>
        ''' Both bounds inclusive; no termination date leaves the interval open; no employee fails.
        ''' </summary>
        Public Function TransactionwithinEmployeeWorkInterval(Employee As Entities.Employee, TransactionDate As Date) As Boolean Implements IHR.TransactionwithinEmployeeWorkInterval
            If Employee Is Nothing Then Return False
            Return TransactionDate >= Employee.StartDate AndAlso (Employee.TerminationDate Is Nothing OrElse TransactionDate <= Employee.TerminationDate)
        End Function

        ''' <summary>
        ''' A start date before the previous month falls in a closed month, one before the current
        ''' month in the previous month; a start date after the current month is refused while the
        ''' employee has a payroll in the current month.
        ''' </summary>
        Public Sub ValidateEmployeeStartDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeStartDate As Date, PreviousPayrollMonth As Entities.PayrollMonth, CurrentPayrollMonth As Entities.PayrollMonth) Implements IHR.ValidateEmployeeStartDate
            If PreviousPayrollMonth IsNot Nothing Then
                If EmployeeStartDate < PreviousPayrollMonth.FirstDate Then Throw New EmployeeStartDateInClosedMonthException
                If EmployeeStartDate < CurrentPayrollMonth.FirstDate Then Throw New EmployeeStartDateInPreviousPayrollMonthException
            End If
            If EmployeeStartDate > CurrentPayrollMonth.LastDate AndAlso EmployeeHasMonthlyPayroll(ClusterCode, PropertyCode, EmployeeNumber, CurrentPayrollMonth.PayMonth) Then
                Throw New EmployeeHasPayrollInCurrentMonthException
            End If
        End Sub

#End Region

#Region "Employee vacation entitlements"

        ''' <summary>
        ''' The employee's entitlements as rows with the vacation type's names (a deferred query).
        ''' </summary>
        Public Function GetEmployeeVacationEntitlements(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeVacationEntitlements
            Return From V In New EmployeeVacationEntitlementPrst(DataContext).GetAll
                   Where V.ClusterCode = pmClusterCode AndAlso V.PropertyCode = pmPropertyCode AndAlso V.EmployeeNumber = pmEmployeeNumber
                   Select V.ClusterCode, V.PropertyCode, V.EmployeeNumber, V.VacationTypeCode, VacationTypeName = V.VacationType.VacationTypeName,
                          VacationTypeNameAlternate = V.VacationType.VacationTypeNameAlternate, V.EntitlementDays, V.Fixed
        End Function

#End Region

#Region "Medical insurance shares"

        ''' <summary>
        ''' The monthly shares of the employee's medical insurance class, worked out as of today:
        ''' the employee's own bracket (the class age row with the smallest age limit, then service
        ''' years, at or above his age and service), plus dental and optical shares when covered,
        ''' plus for each beneficiary dependant the class's row for the dependant's type (by the
        ''' dependant's age and the employee's service) with its dental and optical shares. A class
        ''' exception for the dependant's relation applies beyond its base number of dependants of
        ''' that relation: a discount on both shares, or the whole cost moved to the employee. A
        ''' dependant fully covered by the employee or by the employer puts the whole cost on that
        ''' side. Non-members and members without a class pay nothing.
        ''' </summary>
        Public Sub GetEmployeeCalculatedMedicalInsuranceShares(EmployeeMedicalInsuranceDetails As Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.MedicalInsuranceDetails, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal) Implements IHR.GetEmployeeCalculatedMedicalInsuranceShares
            EmployeeShare = 0D
            EmployerShare = 0D
            Dim Details = EmployeeMedicalInsuranceDetails
            If Details Is Nothing OrElse Not Details.MedicalInsuranceMember OrElse String.IsNullOrEmpty(Details.MedicalInsuranceClassCode) Then Return

            Dim Employee As Employee = GetEmployee(Details.ClusterCode, Details.PropertyCode, Details.EmployeeNumber)
            Dim [Class] As MIClass = GetST().GetProperty(Details.ClusterCode, Details.PropertyCode).MIClasses.FirstOrDefault(Function(C) C.MIClassCode = Details.MedicalInsuranceClassCode)
            If Employee Is Nothing OrElse [Class] Is Nothing Then Return

            Dim AsOfDate As Date = Date.Today
            Dim ServiceYears As Integer = GetCompletedYears(Employee.StartDate, AsOfDate)

            Dim Bracket = [Class].MIClassAges.Where(Function(A) A.AgeLimit >= GetCompletedYears(Employee.BirthDate, AsOfDate) AndAlso A.ServiceYears >= ServiceYears).
                                              OrderBy(Function(A) A.AgeLimit).ThenBy(Function(A) A.ServiceYears).FirstOrDefault
            If Bracket IsNot Nothing Then
                EmployeeShare += Bracket.EmployeeShare
                EmployerShare += Bracket.EmployerShare
                If Details.CoveredByDentalInsurance Then EmployeeShare += Bracket.DIEmployeeShare : EmployerShare += Bracket.DIEmployerShare
                If Details.CoveredByOpticalInsurance Then EmployeeShare += Bracket.OIEmployeeShare : EmployerShare += Bracket.OIEmployerShare
            End If

            If Details.DependantMedicalInsuranceDetailsView Is Nothing Then Return
            Dim RelationCounts As New Dictionary(Of String, Integer)
            For Each DependantDetails In Details.DependantMedicalInsuranceDetailsView.Where(Function(D) D.MedicalInsuranceBeneficiary).OrderBy(Function(D) D.DependatNumber)
                Dim Number As Integer = DependantDetails.DependatNumber
                Dim Dependant As EmployeeDependant = Employee.EmployeeDependants.FirstOrDefault(Function(D) D.DependantNumber = Number)
                If Dependant Is Nothing Then Continue For
                Dim DependantAge As Integer = GetCompletedYears(Dependant.BirthDate, AsOfDate)
                Dim DependantBracket = [Class].MIClassDependants.Where(Function(A) A.DependantCode = Dependant.DependantTypeCode AndAlso A.AgeLimit >= DependantAge AndAlso A.ServiceYears >= ServiceYears).
                                                                OrderBy(Function(A) A.AgeLimit).ThenBy(Function(A) A.ServiceYears).FirstOrDefault
                If DependantBracket Is Nothing Then Continue For

                Dim DependantEmployeeShare As Decimal = DependantBracket.EmployeeShare
                Dim DependantEmployerShare As Decimal = DependantBracket.EmployerShare
                If DependantDetails.CoveredByDentalInsurance Then DependantEmployeeShare += DependantBracket.DIEmployeeShare : DependantEmployerShare += DependantBracket.DIEmployerShare
                If DependantDetails.CoveredByOpticalInsurance Then DependantEmployeeShare += DependantBracket.OIEmployeeShare : DependantEmployerShare += DependantBracket.OIEmployerShare

                ' The dependant's place among the beneficiaries of the same relation (1 for the first).
                Dim RelationCode As String = If(Dependant.DependantType Is Nothing, Nothing, Dependant.DependantType.DependantRelationCode)
                Dim Ordinal As Integer = 1
                If RelationCode IsNot Nothing Then
                    If RelationCounts.ContainsKey(RelationCode) Then Ordinal = RelationCounts(RelationCode) + 1
                    RelationCounts(RelationCode) = Ordinal
                End If
                For Each ClassException In [Class].MIClassExceptions.Where(Function(E) E.DependantRelationCode = RelationCode AndAlso (Not E.DependantNumberBase.HasValue OrElse Ordinal > E.DependantNumberBase.Value)).OrderBy(Function(E) E.RuleNumber)
                    If ClassException.DiscountPercent.HasValue Then
                        DependantEmployeeShare -= DependantEmployeeShare * ClassException.DiscountPercent.Value / 100D
                        DependantEmployerShare -= DependantEmployerShare * ClassException.DiscountPercent.Value / 100D
                    End If
                    If ClassException.FullyCoveredByEmployee Then
                        DependantEmployeeShare += DependantEmployerShare
                        DependantEmployerShare = 0D
                    End If
                Next

                If DependantDetails.FullyCoveredByEmployee Then
                    DependantEmployeeShare += DependantEmployerShare
                    DependantEmployerShare = 0D
                ElseIf DependantDetails.FullyCoveredByEmployer Then
                    DependantEmployerShare += DependantEmployeeShare
                    DependantEmployeeShare = 0D
                End If
                EmployeeShare += DependantEmployeeShare
                EmployerShare += DependantEmployerShare
            Next
        End Sub

        ''' <summary>
        ''' Whole years from the date to AsOfDate (0 for a date not set or in the future).
        ''' </summary>
        Private Shared Function GetCompletedYears(FromDate As Date, AsOfDate As Date) As Integer
            If FromDate = Date.MinValue OrElse FromDate > AsOfDate Then Return 0
            Dim Years As Integer = AsOfDate.Year - FromDate.Year
            If AsOfDate < FromDate.AddYears(Years) Then Years -= 1
            Return Years
        End Function

#End Region

#Region "Employee warnings"

        ''' <summary>
        ''' The employee's warnings with the names of their types and reasons and the basic details
        ''' of the warned employee and of the one who requested each warning.
        ''' </summary>
        Public Function GetEmployeeWarningsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Raldano.Daltedex.Entities.Extensions.Views.HR.Transactions.Warning) Implements IHR.GetEmployeeWarningsView
            Dim Warnings = GetEmployeeWarnings(ClusterCode, PropertyCode, EmployeeNumber).ToList
            Return (From W In Warnings
                    Let E = W.Employee
                    Let R = W.RequestedBy
                    Select New Raldano.Daltedex.Entities.Extensions.Views.HR.Transactions.Warning With {
                        .ClusterCode = W.ClusterCode,
                        .PropertyCode = W.PropertyCode,
                        .EmployeeNumber = W.EmployeeNumber,
                        .EmployeeShortName = If(E Is Nothing, Nothing, E.EmployeeShortName),
                        .EmployeeShortNameAlternate = If(E Is Nothing, Nothing, E.EmployeeShortNameAlternate),
                        .EmployeeStandardName = If(E Is Nothing, Nothing, E.EmployeeStandardName),
                        .EmployeeStandardNameAlternate = If(E Is Nothing, Nothing, E.EmployeeStandardNameAlternate),
                        .EmployeeFullName = If(E Is Nothing, Nothing, E.EmployeeFullName),
                        .EmployeeFullNameAlternate = If(E Is Nothing, Nothing, E.EmployeeFullNameAlternate),
                        .WarningID = W.WarningID,
                        .WarningDate = W.WarningDate,
                        .WarningTypeCode = W.WarningTypeCode,
                        .WarningTypeName = If(W.WarningType Is Nothing, Nothing, W.WarningType.WarningTypeName),
                        .WarningTypeNameAlternate = If(W.WarningType Is Nothing, Nothing, W.WarningType.WarningTypeNameAlternate),
                        .WarningReasonCode = W.WarningReasonCode,
                        .WarningReasonName = If(W.WarningReason Is Nothing, Nothing, W.WarningReason.WarningReasonName),
                        .WarningReasonNameAlternate = If(W.WarningReason Is Nothing, Nothing, W.WarningReason.WarningReasonNameAlternate),
                        .WarningDocument = W.WarningDocument,
                        .WarningDocumentTypeCode = W.WarningDocumentType,
                        .WarningDescription = W.WarningDescription,
                        .WFRequestID = CInt(W.WFRequestID.GetValueOrDefault),
                        .RequestedBy = If(R Is Nothing, Nothing, New Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails With {
                            .ClusterCode = R.ClusterCode,
                            .PropertyCode = R.PropertyCode,
                            .EmployeeNumber = R.EmployeeNumber,
                            .EmployeeShortName = R.EmployeeShortName,
                            .EmployeeShortNameAlternate = R.EmployeeShortNameAlternate,
                            .EmployeeStandardName = R.EmployeeStandardName,
                            .EmployeeStandardNameAlternate = R.EmployeeStandardNameAlternate,
                            .EmployeeFullName = R.EmployeeFullName,
                            .EmployeeFullNameAlternate = R.EmployeeFullNameAlternate})
                    }).ToList
        End Function

#End Region

    End Class
End Namespace
