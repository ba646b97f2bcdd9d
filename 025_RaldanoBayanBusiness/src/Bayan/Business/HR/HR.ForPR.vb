' HR operations that PR calls on the HR service (PR's GetHR() returns the HR class) and that the
' Bayan HR class does not hold, written after the Daltedex line's HR (HR.TerminationAndTicketQueries/HR.EmployeeTickets tickets,
' GetEmployeeCalculatedMedicalInsuranceShares) in Bayan's types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile

Namespace Bayan.Business.HR

    Partial Public Class HR

        ''' <summary>
        ''' The cost of TicketCount tickets of the age group for the employee's ticket sector and
        ''' class, converted from the property's master currency into the employee's currency by the
        ''' current month's exchange rates (cost 500, master rate 1, employee rate 4, count 2 gives
        ''' 250), rounded to the currency's decimals. Nothing when no cost is set up.
        ''' </summary>
        Friend Function GetEmployeeTicketCost(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, AgeGroupCode As String, TicketCount As Decimal) As Decimal?
            Dim Employee As Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
            If Employee Is Nothing Then Return Nothing
            Dim ST = GetST()
            Dim TicketCost As TicketCost = ST.GetTicketCost(ClusterCode, PropertyCode, Employee.TicketSectorCode, Employee.TicketClassCode, AgeGroupCode)
            If TicketCost Is Nothing Then Return Nothing
            Dim PayMonth As String = GetCurrentPayrollMonth(ClusterCode, PropertyCode).PayMonth
            Dim MasterCurrencyCode As String = ST.GetPayrollSetup(ClusterCode, PropertyCode).MasterCurrencyCode
            Dim EmployeeRate As Decimal = CDec(ST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, Employee.CurrencyCode))
            Dim MasterRate As Decimal = CDec(ST.GetExchangeRateByMonth(ClusterCode, PropertyCode, PayMonth, MasterCurrencyCode))
            If EmployeeRate = 0 Then EmployeeRate = 1D
            If MasterRate = 0 Then MasterRate = 1D
            Dim Cost As Decimal = CDec(TicketCost.Cost) * MasterRate / EmployeeRate * TicketCount
            Return Math.Round(Cost, If(Employee.Currency IsNot Nothing, Employee.Currency.CurrencyDecimals, 2), MidpointRounding.AwayFromZero)
        End Function

        ''' <summary>
        ''' Adds a ticket row. With ApplyValidation, a second row of the same age group, flag and
        ''' date is refused; PR's monthly accrual inserts without validation.
        ''' </summary>
        Friend Sub InsertEmployeeTicket(ByVal EmployeeTicket As EmployeeTicket, ByVal UserID As Integer?, ByVal ApplyValidation As Boolean, ByVal Commit As Boolean)
            If ApplyValidation Then
                If DataContext.Set(Of EmployeeTicket)().Any(Function(T) T.ClusterCode = EmployeeTicket.ClusterCode AndAlso T.PropertyCode = EmployeeTicket.PropertyCode AndAlso
                                                                        T.EmployeeNumber = EmployeeTicket.EmployeeNumber AndAlso T.AgeGroupCode = EmployeeTicket.AgeGroupCode AndAlso
                                                                        T.AdjustmentFlag = EmployeeTicket.AdjustmentFlag AndAlso T.TicketDate = EmployeeTicket.TicketDate) Then
                    Throw New DuplicateKeyException(GetPropertyName(Of EmployeeTicket, Date)(Function(T) T.TicketDate))
                End If
            End If
            DataContext.Set(Of EmployeeTicket)().Add(EmployeeTicket)
            If Commit Then SaveChanges(True)
        End Sub

        ''' <summary>
        ''' The monthly shares of the employee's medical insurance class, as of today: the
        ''' employee's own bracket (the class age row with the smallest age limit, then service
        ''' years, at or above his age and service) plus dental and optical shares when covered,
        ''' plus for each beneficiary dependant the class's row for the dependant's type, with the
        ''' class exceptions for the dependant's relation beyond their base number (a discount, or
        ''' the whole cost on the employee), and a dependant fully covered by one side putting the
        ''' whole cost there. Non-members and members without a class pay nothing.
        ''' </summary>
        Friend Sub GetEmployeeCalculatedMedicalInsuranceShares(Details As MedicalInsuranceDetails, ByRef EmployeeShare As Decimal, ByRef EmployerShare As Decimal)
            EmployeeShare = 0D
            EmployerShare = 0D
            If Details Is Nothing OrElse Not Details.MedicalInsuranceMember OrElse String.IsNullOrEmpty(Details.MedicalInsuranceClassCode) Then Return

            Dim Employee As Employee = GetEmployee(Details.ClusterCode, Details.PropertyCode, Details.EmployeeNumber)
            If Employee Is Nothing Then Return
            Dim [Class] As MIClass = GetST().GetProperty(Details.ClusterCode, Details.PropertyCode).MIClasses.FirstOrDefault(Function(C) C.MIClassCode = Details.MedicalInsuranceClassCode)
            If [Class] Is Nothing Then Return

            Dim AsOfDate As Date = Date.Today
            Dim ServiceYears As Integer = CompletedYears(Employee.StartDate, AsOfDate)
            Dim Age As Integer = CompletedYears(Employee.BirthDate, AsOfDate)
            Dim Bracket = [Class].MIClassAges.Where(Function(A) A.AgeLimit >= Age AndAlso A.ServiceYears >= ServiceYears).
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
                Dim DependantAge As Integer = CompletedYears(Dependant.BirthDate, AsOfDate)
                Dim DependantBracket = [Class].MIClassDependants.Where(Function(A) A.DependantCode = Dependant.DependantTypeCode AndAlso A.AgeLimit >= DependantAge AndAlso A.ServiceYears >= ServiceYears).
                                                                OrderBy(Function(A) A.AgeLimit).ThenBy(Function(A) A.ServiceYears).FirstOrDefault
                If DependantBracket Is Nothing Then Continue For

                Dim DependantEmployeeShare As Decimal = DependantBracket.EmployeeShare
                Dim DependantEmployerShare As Decimal = DependantBracket.EmployerShare
                If DependantDetails.CoveredByDentalInsurance Then DependantEmployeeShare += DependantBracket.DIEmployeeShare : DependantEmployerShare += DependantBracket.DIEmployerShare
                If DependantDetails.CoveredByOpticalInsurance Then DependantEmployeeShare += DependantBracket.OIEmployeeShare : DependantEmployerShare += DependantBracket.OIEmployerShare

                ' The dependant's place among the beneficiaries of the same relation (1 for the first).
                Dim RelationCode As String = Dependant.DependantRelationCode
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
        Private Shared Function CompletedYears(FromDate As Date, AsOfDate As Date) As Integer
            If FromDate = Date.MinValue OrElse FromDate > AsOfDate Then Return 0
            Dim Years As Integer = AsOfDate.Year - FromDate.Year
            If AsOfDate < FromDate.AddYears(Years) Then Years -= 1
            Return Years
        End Function

    End Class

End Namespace
