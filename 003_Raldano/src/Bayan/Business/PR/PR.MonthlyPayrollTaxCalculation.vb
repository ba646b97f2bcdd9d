Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Dtos
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Business.ST
Imports Raldano.Core

Namespace Bayan.Business.PR
    Partial Public Class PR
        Inherits Raldano.Bayan.Base.BusinessManagerBase
        Implements Raldano.Bayan.Interfaces.PR.IPR

#Region "Income Tax Slices"

        ''' <summary>
        ''' Friend, so other code in the same assembly can call it. The result is an IQueryable over
        ''' DataContext, so callers can add filters or ordering that join the same query before it
        ''' runs.
        ''' </summary>
        Friend Function GetIncomeTaxSlices(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of IncomeTaxSlice)

            ' Keeps only slices whose cluster and property codes equal the given ones. The query
            ' is deferred and runs only when enumerated.
            Return (
                    From TaxSlice In New IncomeTaxSlicePrst(DataContext).GetAll()
                    Where New String() {ClusterCode}.Contains(TaxSlice.ClusterCode) AndAlso New String() {PropertyCode}.Contains(TaxSlice.PropertyCode)
                   )

        End Function

#End Region

#Region "Income Tax Calculation"

        ''' <summary>
        ''' Works in memory after AsEnumerable, so the Is tests compare object references and a
        ''' match needs the same instance. An allowance qualifies if it is the bonus allowance or on
        ''' the payroll's allowance rows. It also qualifies if separately paid and it either has no
        ''' SeparateProcessingMonths or, given a setup month, matches a processing month or, unless
        ''' excluded, a fixed prorated month. Join keeps only qualifiers with a payroll allowance
        ''' row, one pair per row, so the bonus allowance adds nothing without a row and two rows
        ''' for one allowance both count.
        ''' </summary>
        Private Function GetCalculatedFixedIncomeTaxAllowances(ByVal EmployeeMonthlyPayroll As MonthlyPayroll, ByVal BonusSalarySetup As BonusSalarySetup,
                                                               ByVal BonusSalaryAllowance As Allowance) As Decimal
            ' Sums FixedValue plus FixedTaxableValue of each selected allowance. For example, 1000
            ' fixed and 250 fixed taxable give 1250. The result is 0 when nothing is selected.
            Return GetST() _
                .GetAllowances(EmployeeMonthlyPayroll.ClusterCode, EmployeeMonthlyPayroll.PropertyCode) _
                .AsEnumerable() _
                .Where(Function(X) X Is BonusSalaryAllowance OrElse _
                                   EmployeeMonthlyPayroll.MonthlyPayrollAllowances _
                                        .Select(Function(Y) Y.Allowance) _
                                        .Where(Function(Y) X Is Y).Count > 0 OrElse _
                                   (X.SeparatelyPaid AndAlso _
                                    (X.SeparateProcessingMonths Is Nothing OrElse ( _
                                        BonusSalarySetup IsNot Nothing AndAlso BonusSalarySetup.ProcessingMonth IsNot Nothing AndAlso ( _
                                            (Not X.SeparateProcessingMonths.IsEmpty AndAlso X.SeparateProcessingMonths.Where(Function(Y) Y.ProcessingMonth = BonusSalarySetup.ProcessingMonth).Count > 0) OrElse _
                                            (Not BonusSalarySetup.ExcludeFixedProratedIncomeTaxAllowances AndAlso Not X.FixedProratedValues.IsEmpty AndAlso
                                             X.FixedProratedValues.Where(Function(Y) Y.Month = BonusSalarySetup.ProcessingMonth).Any) _
                                        )) _
                                    ))) _
                        .Join(EmployeeMonthlyPayroll.MonthlyPayrollAllowances, Function(X) X, Function(Y) Y.Allowance,
                              Function(X, Y) New _
                              With {.FixedValue = Y.FixedValue, .FixedTaxableValue = Y.FixedTaxableValue}) _
                        .Sum(Function(X) (CDbl(X.FixedValue) + CDbl(X.FixedTaxableValue)))
        End Function
#End Region

#Region "Monthly Payroll Tax Calculation"

        ''' <summary>
        ''' IncomeTax is passed as the TaxableIncome argument, so the tax amount is stored in the
        ''' row's TaxableIncome column. RecordType and Commit are passed on as given.
        ''' </summary>
        Private Sub InsertMonthlyPayrollTaxCalculationForIncomeTax(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                   ByVal RecordDescription As String, ByVal IncomeTax As Decimal, ByVal RecordType As String, ByVal Commit As Boolean)

            ' A plain income tax line has zero exemption and no tax percent, exemption type or
            ' allowance code.
            Call InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, RecordDescription,
                                                    0, IncomeTax, RecordType, Nothing, Nothing, Nothing, Commit)

        End Sub

        ''' <summary>
        ''' Slice rows always get record type "S". The slice percent goes into both TaxPercent and
        ''' the description, the exemption into ExemptionAmount and the tax into TaxableIncome.
        ''' </summary>
        Private Sub InsertMonthlyPayrollTaxCalculationForTaxSlice(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                      ByVal IncomeTax As Decimal, ByVal SliceTaxPercent As Decimal, ByVal ExemptionAmount As Decimal, ByVal Commit As Boolean)

            Dim IncomeTaxDescription As String = New AnonymousTypes.SystemLexicon("IncomeTax").LexiconValue

            ' The description is the lexicon text, a space, the percent and "%", as in "<text>
            ' 15%". The percent uses Decimal.ToString with the current culture.
            Call InsertMonthlyPayrollTaxCalculation(EmployeeMonthlyPayroll, IncomeTaxDescription + " " + SliceTaxPercent.ToString + "%",
                                                    ExemptionAmount, IncomeTax, "S", SliceTaxPercent, Nothing, Nothing, Commit)

        End Sub

        ''' <summary>
        ''' Builds one tax calculation row from the payroll's keys, with ForMonth set equal to
        ''' PayMonth. It numbers the row after those already in the payroll's collection and adds it
        ''' there. Nothing is saved in this method, and numbering reads only that collection.
        ''' </summary>
        Private Sub InsertMonthlyPayrollTaxCalculation(ByVal EmployeeMonthlyPayroll As MonthlyPayroll,
                                                      ByVal RecordDescription As String, ByVal ExemptionAmount As Decimal?,
                                                      ByVal TaxableIncome As Decimal?, ByVal RecordType As String,
                                                      ByVal TaxPercent As Decimal?, ByVal ExemptionTypeID As Integer?,
                                                      ByVal AllowanceCode As String, ByVal Commit As Boolean)
            ' Record numbers continue from the highest existing one and start at 1 on an empty
            ' list. Existing 1, 2 and 5 give 6, and gaps are never reused.
            Dim RecordNumber As Integer = If(EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Count > 0, _
                                             EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Select(Function(Z) Z.RecordNumber).Max + 1, 1)

            '-----------------------------------------------------------------------

            Dim Entity As New MonthlyPayrollTaxCalculation() With _
                            {.ClusterCode = EmployeeMonthlyPayroll.ClusterCode, .PropertyCode = EmployeeMonthlyPayroll.PropertyCode,
                             .PayMonth = EmployeeMonthlyPayroll.PayMonth, .ForMonth = EmployeeMonthlyPayroll.PayMonth, .EmployeeNumber = EmployeeMonthlyPayroll.EmployeeNumber,
                             .RecordNumber = RecordNumber,
                             .RecordDescription = RecordDescription,
                             .ExemptionAmount = ExemptionAmount,
                             .TaxableIncome = TaxableIncome,
                             .RecordType = RecordType,
                             .TaxPercent = TaxPercent,
                             .ExemptionTypeID = ExemptionTypeID, .AllowanceCode = AllowanceCode}
            ' Validation runs before Add, so a missing required field throws and leaves the
            ' payroll's collection unchanged.
            ValidateInsertMonthlyPayrollTaxCalculation(Entity)

            '-----------------------------------------------------------------------

            EmployeeMonthlyPayroll.MonthlyPayrollTaxCalculations.Add(Entity)
        End Sub

        ''' <summary>
        ''' Required-field checks come first. An exception from either call leaves
        ''' InsertMonthlyPayrollTaxCalculation before the row is added.
        ''' </summary>
        Private Sub ValidateInsertMonthlyPayrollTaxCalculation(ByVal Entity As MonthlyPayrollTaxCalculation)
            ValidateRequiredFields(Entity)
            ValidateMonthlyPayrollTaxCalculation(Entity)
        End Sub

        Private Sub ValidateRequiredFields(ByVal Entity As MonthlyPayrollTaxCalculation)
            ' Checks run in order and stop at the first empty field. The exception carries that
            ' property's name.
            If String.IsNullOrEmpty(Entity.ClusterCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.ClusterCode))
            If String.IsNullOrEmpty(Entity.PropertyCode) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.PropertyCode))
            If String.IsNullOrEmpty(Entity.PayMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.PayMonth))
            ' Rows from InsertMonthlyPayrollTaxCalculation copy ForMonth from PayMonth, so this
            ' check cannot fire for them, because an empty PayMonth has already thrown on the line
            ' above.
            If String.IsNullOrEmpty(Entity.ForMonth) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.ForMonth))
            ' For inserted rows EmployeeNumber comes straight from the payroll, so a payroll with
            ' an empty employee number fails here.
            If String.IsNullOrEmpty(Entity.EmployeeNumber) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of MonthlyPayrollTaxCalculation, String)(Function(X) X.EmployeeNumber))
        End Sub

        Private Sub ValidateMonthlyPayrollTaxCalculation(ByVal Entity As MonthlyPayrollTaxCalculation)

        End Sub

        ''' <summary>
        ''' Base query for the tax calculation rows of one cluster and property.
        ''' GetEmployeeMonthlyPayrollTaxCalculation narrows it further, and nothing runs until it is
        ''' enumerated.
        ''' </summary>
        Private Function GetMonthlyPayrollTaxCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of MonthlyPayrollTaxCalculation)

            ' The one-element array Contains acts as an equality test on each code, as in the
            ' other lookups.
            Return (From Entity In New MonthlyPayrollTaxCalculationPrst(DataContext).GetAll()
                        Where New String() {ClusterCode}.Contains(Entity.ClusterCode) AndAlso
                              New String() {PropertyCode}.Contains(Entity.PropertyCode)
                                Select Entity)

        End Function

        ''' <summary>
        ''' Looks up one row by the full key of cluster, property, pay month, for month, employee
        ''' and record number, built on GetMonthlyPayrollTaxCalculation. Unlike the deferred lookups
        ''' here, SingleOrDefault runs the query at once.
        ''' </summary>
        Private Function GetEmployeeMonthlyPayrollTaxCalculation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                ByVal ForMonth As String, ByVal EmployeeNumber As String, ByVal RecordNumber As Integer) As MonthlyPayrollTaxCalculation
            ' Returns Nothing when no row matches and throws when more than one matches the key.
            Return (From Entity In GetMonthlyPayrollTaxCalculation(ClusterCode, PropertyCode)
                            Where New String() {PayMonth}.Contains(Entity.PayMonth) AndAlso
                                    New String() {ForMonth}.Contains(Entity.ForMonth) AndAlso
                                    New String() {EmployeeNumber}.Contains(Entity.EmployeeNumber) AndAlso
                                    Entity.RecordNumber = RecordNumber).SingleOrDefault
        End Function

#End Region

        ''' <summary>
        ''' Deferred query with the same cluster and property filter as the other lookups.
        ''' </summary>
        Private Function GetMonthlyPayrolls(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of MonthlyPayroll)
            ' No pay month or employee filter is applied, so the query yields every payroll of the
            ' cluster and property. Callers must narrow it before enumerating if they need fewer
            ' rows.
            Return From MonthlyPayroll In New MonthlyPayrollPrst(DataContext).GetAll()
                   Where New String() {ClusterCode}.Contains(MonthlyPayroll.ClusterCode) AndAlso
                         New String() {PropertyCode}.Contains(MonthlyPayroll.PropertyCode)
                   Select MonthlyPayroll
        End Function

    End Class
End Namespace
