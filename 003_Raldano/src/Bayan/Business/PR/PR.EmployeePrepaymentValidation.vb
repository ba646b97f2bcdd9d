' Part of the payroll business manager that validates, deletes and looks up employee prepayments
' and payroll months through persistence objects, each built over the class's shared DataContext.
' Deleting a prepayment runs in a fixed order: load it by cluster, property and ID, validate it,
' remove each linked vacation through the HR manager, then delete the prepayment record. A
' prepayment must carry an employee number and vacation start, end and expected return dates;
' updates also reject a prepayment that has already been calculated. A prepayment's vacation list
' must be non-empty, and once sorted by start date its periods must follow one another day by day.
' Lookups match on cluster code, property code and a key, and return Nothing when no row matches.
Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Core
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.Interfaces.PR

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements IPR


#Region "Employee Prepayment"

    ''' <summary>
    ''' Deletes the prepayment's vacations before the prepayment itself, so the prepayment row is
    ''' removed only after each of its vacations has been handed to the HR manager.
    ''' </summary>
    Public Sub DeleteEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer) Implements IPR.DeleteEmployeePrepayment

        Dim EmployeePrepayment As EmployeePrepayment
        Dim EmployeePrepaymentPrst As EmployeePrepaymentPrst

        'Get EmployeePrepayment
        EmployeePrepayment = GetEmployeePrepayment(ClusterCode, PropertyCode, PrepaymentID)

        ValidateDeleteEmployeePrepayment(EmployeePrepayment)

        EmployeePrepaymentPrst = New EmployeePrepaymentPrst(DataContext)

        'Delete EmployeeVacations
        For Each EmployeeVacation In EmployeePrepayment.EmployeeVacations.ToList()
            GetHR.DeleteEmployeePrepaymentVacation(ClusterCode, PropertyCode, EmployeeVacation.EmployeeNumber, EmployeeVacation.VacationTypeCode, EmployeeVacation.StartDate, UserID, False)
        Next

        EmployeePrepaymentPrst.Delete(EmployeePrepayment, True)

    End Sub

    Public Sub SaveEmployeePrepaymentCalculation(ByVal PrepaymentCalculationDetails As Entities.Extensions.Views.Payroll.Precalculation.Prepayment.CalculationDetails) Implements IPR.SaveEmployeePrepaymentCalculation
    End Sub

    Private Sub ValidateInsertEmployeePrepayment(ByVal EmployeePrepayment As EmployeePrepayment)
        ValidateEmployeePrepayment(EmployeePrepayment)
    End Sub

    ''' <summary>
    ''' An update runs the same required-field checks as an insert, then refuses a prepayment whose
    ''' Calculated flag is already set.
    ''' </summary>
    Private Sub ValidateUpdateEmployeePrepayment(ByVal EmployeePrepayment As EmployeePrepayment)
        ValidateEmployeePrepayment(EmployeePrepayment)

        If EmployeePrepayment.Calculated Then
            ' The exception carries the property name taken from the lambda, so callers can report
            ' which field failed.
            Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeePrepayment, Boolean)(Function(s) s.Calculated))
        End If
    End Sub

    Private Sub ValidateDeleteEmployeePrepayment(ByVal EmployeePrepayment As EmployeePrepayment)

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first missing value. A Date equal to Nothing is
    ''' the default Date value, so each date check catches a date that was never assigned.
    ''' </summary>
    Private Sub ValidateEmployeePrepayment(ByVal EmployeePrepayment As EmployeePrepayment)
        If String.IsNullOrWhiteSpace(EmployeePrepayment.EmployeeNumber) Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeePrepayment, String)(Function(s) s.EmployeeNumber))
        End If

        If EmployeePrepayment.VacationStartDate = Nothing Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeePrepayment, Date)(Function(s) s.VacationStartDate))
        End If

        If EmployeePrepayment.VacationEndDate = Nothing Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeePrepayment, Date)(Function(s) s.VacationEndDate))
        End If

        If EmployeePrepayment.ExpectedReturnDate = Nothing Then
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeePrepayment, Date)(Function(s) s.ExpectedReturnDate))
        End If
    End Sub

#End Region

#Region "Prepayment Vacations"



    Private Sub ValidateInsertPrepaymentVacations(ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation))
        ValidatePrepaymentVacations(PrepaymentVacationsList)
    End Sub

    Private Sub ValidateUpdatePrepaymentVacations(ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation))
        ValidatePrepaymentVacations(PrepaymentVacationsList)
    End Sub

    ''' <summary>
    ''' Enforces a continuous chain of periods. Once the list is sorted by start date, each vacation
    ''' must start exactly one day after the previous one ends. Both gaps and overlaps are rejected
    ''' because the test is strict equality.
    ''' </summary>
    Private Sub ValidatePrepaymentVacations(ByVal PrepaymentVacationsList As List(Of Entities.Extensions.Views.Payroll.Precalculation.Prepayment.PrepaymentVacation))

        If PrepaymentVacationsList Is Nothing Then 'to validate the existance of the list


            Throw New Entities.Extensions.EmployeePrepaymentExceptions.RequiredPrepaymentVacationsException
        End If
        ' A list that exists but holds no vacations gets its own exception type, separate from a
        ' missing list.
        If PrepaymentVacationsList.Count = 0 Then 'to validate at least on vacation 

            Throw New Entities.Extensions.EmployeePrepaymentMustHaveOneVacationAtLeastException
        End If


        Dim NewStartDate As Date
        Dim CurrentEndDate As Date
        Dim ItemCount As Integer

        ' Sorting produces a new list assigned only to the local parameter, so the caller's list
        ' keeps its original order.
        PrepaymentVacationsList = PrepaymentVacationsList.OrderBy(Function(PrepaymentVacation) PrepaymentVacation.StartDate).ToList()

        ' The first vacation's end date seeds the chain. Checking it here makes a missing first
        ' end date fail before the loop reaches that vacation's type-code check.
        CurrentEndDate = PrepaymentVacationsList(0).EndDate
        If (CurrentEndDate = Nothing) Then 'to validate the end date of the first vacation
            Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, Nullable(Of Date))(Function(s) s.EndDate))
        End If

        ItemCount = 0
        For Each PrepaymentVacation In PrepaymentVacationsList
            If String.IsNullOrWhiteSpace(PrepaymentVacation.VacationTypeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, String)(Function(s) s.VacationTypeCode))
            End If

            If PrepaymentVacation.StartDate = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, Date)(Function(s) s.StartDate))
            End If
            If PrepaymentVacation.EndDate = Nothing Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeVacation, Nullable(Of Date))(Function(s) s.EndDate))
            End If


            ' The first vacation has no predecessor, so it gets only the required-field checks.
            ' ItemCount serves only to detect that first pass.
            If ItemCount = 0 Then
                ItemCount += 1
                Continue For
            End If


            NewStartDate = PrepaymentVacation.StartDate
            ' Example: if the previous vacation ends on the 10th, the next must start on the 11th.
            ' A start on the 12th (a gap) or on the 10th (an overlap) both throw.
            If NewStartDate <> (CurrentEndDate.AddDays(1)) Then ' to Vaildate no Gap in vacation s period
                Throw New Entities.Extensions.EmployeePrepaymentExceptions.GapInthePrepaymentVacationIntervalsException
            End If

            ' Advances the chain so the next vacation is compared against this one's end date.
            CurrentEndDate = PrepaymentVacation.EndDate
            ItemCount += 1
        Next

    End Sub

#End Region

#Region "GetMethods"

    ''' <summary>
    ''' Computes the next ID as one more than the highest PrepaymentID across all prepayments,
    ''' regardless of cluster or property. Example: existing IDs 3 and 7 give 8, and an empty table
    ''' gives 1.
    ''' </summary>
    Public Function GetNextEmployeePrepaymentID() As Integer
        Dim EmployeePrepaymentPrst As EmployeePrepaymentPrst = New EmployeePrepaymentPrst(DataContext)

        Dim i As Integer = 1

        Dim EmployeePrepayments = (From EmployeePrepayment In EmployeePrepaymentPrst.GetAll()
                                        Select EmployeePrepayment.PrepaymentID).ToList()
        If EmployeePrepayments IsNot Nothing Then

            If EmployeePrepayments.Count() = 0 Then
                Return 1
            End If

            i = EmployeePrepayments.Max() + 1

        Else
            i = 1

        End If

        Return i
    End Function

    ''' <summary>
    ''' SingleOrDefault returns Nothing when no prepayment matches the cluster, property and ID key,
    ''' and throws if more than one row matches.
    ''' </summary>
    Private Function GetEmployeePrepayment(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PrepaymentID As Integer) As EmployeePrepayment
        Dim EmployeePrepaymentPrst As EmployeePrepaymentPrst = New EmployeePrepaymentPrst(DataContext)
        Dim EmployeePrepayments As IQueryable(Of EmployeePrepayment)
        Dim EmployeePrepayment As EmployeePrepayment

        EmployeePrepayments = EmployeePrepaymentPrst.GetAll()


        EmployeePrepayment = (From i In EmployeePrepayments
                                      Where
                                        i.ClusterCode = ClusterCode And
                                        i.PropertyCode = PropertyCode And
                                        i.PrepaymentID = PrepaymentID
                                    Select i).SingleOrDefault()

        Return EmployeePrepayment
    End Function

    ''' <summary>
    ''' PayMonth is matched as a string against the stored value. SingleOrDefault gives Nothing for
    ''' no match and throws on duplicates.
    ''' </summary>
    Public Function GetPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String) As PayrollMonth Implements IPR.GetPayrollMonth

        Dim PayrollMonthPrst As PayrollMonthPrst = New PayrollMonthPrst(DataContext)

        'Get PayrollMonths
        Dim i_PayrollMonths = PayrollMonthPrst.GetAll()
        Dim i_PayrollMonth = From _PayrollMonth In i_PayrollMonths
                            Where _PayrollMonth.ClusterCode = ClusterCode _
                             And _PayrollMonth.PropertyCode = PropertyCode _
                             And _PayrollMonth.PayMonth = PayMonth
                             Select _PayrollMonth

        Return i_PayrollMonth.SingleOrDefault()

    End Function

    ''' <summary>
    ''' Returns the latest payroll month whose FirstDate is strictly earlier than the given date.
    ''' Example: for months starting D1 &lt; D2 &lt; D3, passing D3 yields the D2 month, and passing
    ''' D1 yields Nothing.
    ''' </summary>
    Public Function GetPerviousPayrollMonthByFirstDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonthFirstDate As Date) As PayrollMonth Implements IPR.GetPerviousPayrollMonthByFirstDate

        Dim PayrollMonthPrst As PayrollMonthPrst = New PayrollMonthPrst(DataContext)

        'Get PayrollMonths
        Dim i_PayrollMonths = PayrollMonthPrst.GetAll()
        ' Sorting descending on FirstDate lets FirstOrDefault pick the closest earlier month.
        Dim i_PayrollMonth = From P In i_PayrollMonths
                              Where P.ClusterCode = ClusterCode _
                               And P.PropertyCode = PropertyCode _
                               And P.FirstDate < PayMonthFirstDate
                             Order By P.FirstDate Descending

        Return i_PayrollMonth.FirstOrDefault()

    End Function

#End Region

End Class
End Namespace
