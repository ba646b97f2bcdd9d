' Maintains monthly payroll city ledger records, each keyed by cluster, property, pay month,
' document number and employee number. Every read starts from one cluster/property/month query and
' narrows it further. Inserts build the entity, validate it and check for duplicates, prepare the
' employee's monthly payroll, and then persist it. Updates change amount and notes in place, or
' delete and reinsert when the employee changes. The Commit flags let nested calls defer saving so
' that one final save covers them all; the sheet import only builds view rows and writes nothing.
Imports Raldano.Bayan.Base
Imports Raldano.Core

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase
    Implements Interfaces.PR.IPR

#Region "City Ledger"

#Region "Read"
    ''' <summary>
    ''' SingleOrDefault returns Nothing when no record matches and throws if more than one record
    ''' shares this key, so callers get at most one ledger or Nothing.
    ''' </summary>
    Public Function GetCityLedger(ClusterCode As String, Propertycode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String) As Entities.MonthlyPayrollCityLedger Implements Interfaces.PR.IPR.GetCityLedger
        Return GetMonthlyPayrollCityLegers(ClusterCode, Propertycode, PayMonth).
                Where(Function(CityLedger) CityLedger.DocumentNumber = DocumentNumber _
                         And CityLedger.EmployeeNumber = EmployeeNumber).SingleOrDefault
    End Function
#End Region

#Region "Write"

    ''' <summary>
    ''' Nothing is written until validation has passed, so invalid or duplicate input throws before
    ''' payroll preparation or persistence. The entity is inserted with False and saved only through
    ''' SaveChanges(Commit), so a caller passing False keeps the change pending.
    ''' </summary>
    Public Sub InsertCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, Amount As Decimal, Notes As String, Commit As Boolean) Implements Interfaces.PR.IPR.InsertCityLedger

        Dim CityLedger As Entities.MonthlyPayrollCityLedger

        CityLedger = InstantiateCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, EmployeeNumber, Amount, Notes)

        ValidateInsertCityLedger(CityLedger)

        ' This is reached only after ValidateInsertCityLedger succeeds, so a rejected ledger never
        ' triggers payroll preparation for the employee.
        PrepareEmployeeMonthlyPayrollForSheets(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, False)

        Dim CityLedgerPrst As New Persistence.DBContext.MonthlyPayrollCityLedgerPrst(DataContext)
        CityLedgerPrst.Insert(CityLedger, False)

        SaveChanges(Commit)

    End Sub

    ''' <summary>
    ''' The employee number is part of the key, so changing it cannot be done in place. For example,
    ''' moving document D from employee A to B deletes (D, A) and inserts (D, B). Both inner calls
    ''' pass False so that the single SaveChanges(Commit) at the end covers the pair.
    ''' </summary>
    Public Sub UpdateCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, OriginalEmployeeNumber As String, NewEmployeeNumber As String, NewAmount As Decimal, NewNotes As String, Commit As Boolean) Implements Interfaces.PR.IPR.UpdateCityLedger
        Dim CityLedger As Entities.MonthlyPayrollCityLedger

        CityLedger = GetCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, OriginalEmployeeNumber)


        ' On this path the looked-up record is unused. DeleteCityLedger raises its own error if
        ' (D, A) is missing, and InsertCityLedger raises DuplicateKeyException if (D, B) already
        ' exists.
        If OriginalEmployeeNumber <> NewEmployeeNumber Then ' delete and insert

            DeleteCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, OriginalEmployeeNumber, False)

            InsertCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, NewEmployeeNumber, NewAmount, NewNotes, False)
        Else

            If CityLedger Is Nothing Then Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.DocumentNumber))
            ' Only amount and notes change here; the key fields keep their stored values.
            SetCityLedgerEntityData(CityLedger, NewAmount, NewNotes)

            ValidateUpdateCityLedger(CityLedger)

            Dim CityLedgerPrst As New Persistence.DBContext.MonthlyPayrollCityLedgerPrst(DataContext)
            CityLedgerPrst.Update(CityLedger, False)
        End If

        SaveChanges(Commit)
    End Sub


    ''' <summary>
    ''' Commit goes straight to the persistence Delete call instead of SaveChanges. Delete
    ''' validation checks only the payroll month, not the per-employee transaction check used by
    ''' insert and update.
    ''' </summary>
    Public Sub DeleteCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, Commit As Boolean) Implements Interfaces.PR.IPR.DeleteCityLedger
        Dim CityLedger As Entities.MonthlyPayrollCityLedger


        CityLedger = GetCityLedger(ClusterCode, PropertyCode, PayMonth, DocumentNumber, EmployeeNumber)

        If CityLedger Is Nothing Then Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.DocumentNumber))
        ValidateCityLedgerDelete(CityLedger)

        Dim CityLedgerPrst As New Persistence.DBContext.MonthlyPayrollCityLedgerPrst(DataContext)
        CityLedgerPrst.Delete(CityLedger, Commit)
    End Sub

    ''' <summary>
    ''' Employees maps employee number to imported amount; because dictionary keys are unique, the
    ''' result holds at most one row per employee. Numbers that are not in the eligible employee
    ''' list, or that are blocked, are skipped without error. The rows are marked but not saved
    ''' here.
    ''' </summary>
    Public Function ImportCityLedgerSheet(ClusterCode As String, PropertyCode As String, LoginPropertyCode As String, LoginEmployeeNumber As String, PayMonth As String, DocumentNumber As String, CurrencyCode As String, EmployeeTypesCode As String, EmployeeStateCode As String, Employees As Dictionary(Of String, Decimal)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger) Implements Interfaces.PR.IPR.ImportCityLedgerSheet

        Dim MonthlySalariesSheet As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)
        Dim CityLedger As Entities.Extensions.Views.Payroll.Sheets.CityLedger
        Dim EmployeesData As List(Of Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails)

        EmployeesData = GetEmployeesBasicViewForSheets(ClusterCode, PropertyCode, LoginPropertyCode, LoginEmployeeNumber, PayMonth, CurrencyCode, EmployeeTypesCode, EmployeeStateCode)

        MonthlySalariesSheet = New List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)

        ' As an IQueryable, this query is evaluated again by each Any call inside the loop rather
        ' than loaded once.
        Dim BlockedEmployees As IQueryable(Of Entities.Employee) = GetST().GetBlockedEmployees(ClusterCode, PropertyCode)

        For Each Employee In Employees

            If EmployeesData.Any(Function(c) c.EmployeeNumber = Employee.Key) = True Then

                If BlockedEmployees.Any(Function(x) x.EmployeeNumber = Employee.Key) = False Then

                    CityLedger = GetCityLedgerDocumentSheetViewByEmployeeNumber(ClusterCode, PropertyCode, PayMonth, DocumentNumber, Employee.Key)

                    ' A row that already carries an amount is treated as an existing ledger. For
                    ' example, stored 150 and imported 200 gives Modified with amount 200, while
                    ' stored 0 gives Added.
                    If CityLedger.CityLedgerAmount > 0 Then
                        CityLedger.RecordState = Entities.Extensions.Constants.RecordStates.Modified
                    Else
                        CityLedger.RecordState = Entities.Extensions.Constants.RecordStates.Added
                    End If


                    ' The imported value replaces the stored amount and is not range-checked here,
                    ' so a zero or negative amount reaches the sheet unchanged.
                    CityLedger.CityLedgerAmount = Employee.Value

                    CityLedger.Notes = Nothing

                    MonthlySalariesSheet.Add(CityLedger)

                End If

            End If

        Next

        Return MonthlySalariesSheet

    End Function
#End Region


    Private Function CreateCityLedgerSheet(MonthlyCityLedgerQry As IQueryable(Of Entities.MonthlyPayrollCityLedger)) As List(Of Entities.Extensions.Views.Payroll.Sheets.CityLedger)
        ' AsEnumerable pulls the records into memory so that Create runs on each entity object
        ' rather than being translated into the query.
        Return (From monthlyCityLedger In MonthlyCityLedgerQry.AsEnumerable Select Entities.Extensions.Views.Payroll.Sheets.CityLedger.Create(monthlyCityLedger)).ToList

    End Function

    Private Function GetMonthlyPayrollCityLegers(ClusterCode As String, PropertyCode As String, PayMonth As String) As IQueryable(Of Entities.MonthlyPayrollCityLedger)

        ' The result is a deferred query; the narrowing helpers and GetCityLedger add their
        ' filters before anything is executed.
        Return New Persistence.DBContext.MonthlyPayrollCityLedgerPrst(DataContext).GetAll().
            Where(Function(CityLedger) CityLedger.ClusterCode = ClusterCode And
                  CityLedger.PropertyCode = PropertyCode And
                  CityLedger.PayMonth = PayMonth)

    End Function

    Private Function GetMonthlyPayrollCityLegersByDocumentNumber(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String) As IQueryable(Of Entities.MonthlyPayrollCityLedger)

        Return GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth).
            Where(Function(CityLedger) CityLedger.DocumentNumber = DocumentNumber)

    End Function


    ''' <summary>
    ''' Returns every document for the employee in that month, not just one ledger.
    ''' </summary>
    Private Function GetEmployeeMonthlyPayrollCityLegers(ClusterCode As String, PropertyCode As String, PayMonth As String, EmployeeNumber As String) As IQueryable(Of Entities.MonthlyPayrollCityLedger)

        Return GetMonthlyPayrollCityLegers(ClusterCode, PropertyCode, PayMonth).
            Where(Function(CityLedger) CityLedger.EmployeeNumber = EmployeeNumber)

    End Function

    ''' <summary>
    ''' Key fields are set directly, while amount and notes go through SetCityLedgerEntityData, the
    ''' same helper UpdateCityLedger uses, so both paths fill the data fields identically.
    ''' </summary>
    Private Function InstantiateCityLedger(ClusterCode As String, PropertyCode As String, PayMonth As String, DocumentNumber As String, EmployeeNumber As String, CityLedgerAmount As Decimal, Notes As String) As Entities.MonthlyPayrollCityLedger
        Dim CityLedger As Entities.MonthlyPayrollCityLedger

        CityLedger = New Entities.MonthlyPayrollCityLedger With {.ClusterCode = ClusterCode,
                                                                 .PropertyCode = PropertyCode,
                                                                 .PayMonth = PayMonth,
                                                                 .DocumentNumber = DocumentNumber,
                                                                 .EmployeeNumber = EmployeeNumber}
        SetCityLedgerEntityData(CityLedger, CityLedgerAmount, Notes)

        Return CityLedger


    End Function


    ''' <summary>
    ''' Field checks run before the duplicate lookup, so a record with missing keys fails with
    ''' RequiredFieldException and never queries by incomplete keys. The duplicate is reported
    ''' against EmployeeNumber.
    ''' </summary>
    Private Sub ValidateInsertCityLedger(CityLedger As Entities.MonthlyPayrollCityLedger)

        ValidateCityLedger(CityLedger)

        Dim ExistCityLedger As Entities.MonthlyPayrollCityLedger

        ExistCityLedger = GetCityLedger(CityLedger.ClusterCode, CityLedger.PropertyCode, CityLedger.PayMonth, CityLedger.DocumentNumber, CityLedger.EmployeeNumber)

        If ExistCityLedger IsNot Nothing Then

            Throw New Entities.Extensions.DuplicateKeyException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.EmployeeNumber))

        End If

    End Sub

    Private Sub ValidateUpdateCityLedger(CityLedger As Entities.MonthlyPayrollCityLedger)

        ValidateCityLedger(CityLedger)

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and only the first failing field is reported. In VB a Nothing
    ''' string equals String.Empty, so null codes fail here too. An amount of Nothing gives
    ''' RequiredFieldException, while 0 or -5 gives InvalidValueException.
    ''' </summary>
    Private Sub ValidateCityLedger(CityLedger As Entities.MonthlyPayrollCityLedger)

        If CityLedger.ClusterCode = String.Empty Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.ClusterCode))
        ElseIf CityLedger.PropertyCode = String.Empty Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.PropertyCode))
        ElseIf CityLedger.PayMonth = String.Empty Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.PayMonth))
        ElseIf CityLedger.DocumentNumber = String.Empty Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.DocumentNumber))
        ElseIf CityLedger.EmployeeNumber = String.Empty Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.EmployeeNumber))
        ElseIf CityLedger.CityLedgerAmount Is Nothing Then
            Throw New Entities.Extensions.RequiredFieldException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.CityLedgerAmount))
        ElseIf CityLedger.CityLedgerAmount <= 0 Then
            Throw New Entities.Extensions.InvalidValueException(MainHelper.GetPropertyName(Function(T As Entities.MonthlyPayrollCityLedger) T.CityLedgerAmount))
        End If


        ' This runs only after every key field has passed, so the payroll month check always
        ' receives complete keys.
        ValidatePayrollMonthTransaction(CityLedger.ClusterCode, CityLedger.PropertyCode, CityLedger.PayMonth, CityLedger.EmployeeNumber)

    End Sub

    ''' <summary>
    ''' Only the month is validated for deletion; the amount and the other fields are not rechecked.
    ''' </summary>
    Private Sub ValidateCityLedgerDelete(CityLedger As Entities.MonthlyPayrollCityLedger)

        ValidatePayrollMonth(CityLedger.ClusterCode, CityLedger.PropertyCode, CityLedger.PayMonth)

    End Sub

#End Region


End Class
End Namespace
