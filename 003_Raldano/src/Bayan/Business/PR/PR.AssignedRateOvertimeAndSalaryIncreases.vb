' Handles two payroll tasks: overtime entries with an assigned rate, and the salary increase
' sheet. The overtime helpers select fixed overtime for a payroll month, fill an entity with
' assigned-rate defaults, and check it before insert. The entity must have zero OTRate, a nonzero
' amount equal to pay rate times hours, a valid payroll-month date and no duplicate key. The sheet
' methods combine employees visible to the login employee, filtered by type, state and currency,
' with the month's salary increase movements, and number the rows from 1. The import matches
' incoming rows to the current sheet by employee number and marks them Modified or Added.
Imports Raldano.Core
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Views
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Base

Namespace Bayan.Business.PR
Partial Public Class PR
    Inherits BusinessManagerBase

#Region "Get Data"




#End Region

#Region "Insert Data"

#Region "Overtime"

    ''' <summary>
    ''' Narrows the payroll-month overtime query to rows flagged Fixed, the flag that
    ''' SetOvertimeWithAssignedRateEntityData sets. The result stays a deferred IQueryable, so the
    ''' filter runs with the caller's query.
    ''' </summary>
    Private Function GetOvertimewithAssignedRateByPayrollMonth(ClusterCode As String, _
                                            PropertyCode As String, _
                                            PayMonth As String) As IQueryable(Of Overtime)
        Return From X In GetOvertimeByPayrollMonth(ClusterCode, PropertyCode, PayMonth) _
                Where X.Fixed = True

    End Function

    ''' <summary>
    ''' Field rules run first, then the duplicate check on the key made of cluster, property, OT
    ''' date, document number and employee number. If another row matches, a DuplicateKeyException
    ''' naming EmployeeNumber is thrown, so an invalid entry fails on its fields before any lookup.
    ''' </summary>
    Private Sub ValidateInsertOvertimeSheetwithAssignedRate(Overtime As Overtime)
        ValidateOvertimeWithAssignedRate(Overtime)

        Dim existingOvertime As Overtime = GetOvertime(Overtime.ClusterCode, _
                                                     Overtime.PropertyCode, _
                                                     Overtime.OTDate, _
                                                     Overtime.DocumentNumber, _
                                                     Overtime.EmployeeNumber)

        If existingOvertime IsNot Nothing Then
            Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of Overtime, String)(Function(t As Overtime) t.EmployeeNumber))

        End If


    End Sub

    Private Sub ValidateOvertimeWithAssignedRate(Overtime As Overtime)

        ' With an assigned rate the amount comes from the pay rate, so any nonzero multiplier is
        ' rejected. OTRate is nullable: for a null value the comparison yields Nothing, which If
        ' treats as False, so null also passes.
        If Not Overtime.OTRate = 0 Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal?)(Function(t As Overtime) t.OTRate))
        End If

        ' A zero amount is rejected before the product check, so an entry with zero hours or zero
        ' pay rate cannot pass as 0 = 0.
        If Overtime.OTAmount = 0 Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(t As Overtime) t.OTAmount))
        End If

        ' This is an exact decimal comparison with no rounding tolerance. For example, PayRate
        ' 12.5 and OTHours 4 require OTAmount 50; an amount of 49.99 throws.
        If Not Overtime.PayRate * Overtime.OTHours = Overtime.OTAmount Then

            Throw New InvalidValueException(MainHelper.GetPropertyName(Of Overtime, Decimal)(Function(t As Overtime) t.OTAmount))
        End If


        ' The payroll-month check on the OT date runs only after every amount rule has passed.
        ValidatePayrollMonthTransactionByDate(Overtime.ClusterCode,
                                                       Overtime.PropertyCode,
                                                       Overtime.PayMonth,
                                                       Overtime.OTDate,
                                                       Overtime.EmployeeNumber)
    End Sub

    ''' <summary>
    ''' OTRate and OTDays are zeroed so the entity passes the rate rule in
    ''' ValidateOvertimeWithAssignedRate. Fixed = True makes it show up in
    ''' GetOvertimewithAssignedRateByPayrollMonth. The caller must pass an OTAmount equal to PayRate
    ''' * OTHours, or validation rejects it. Accrued always starts False.
    ''' </summary>
    Private Sub SetOvertimeWithAssignedRateEntityData(OvertimeEntity As Overtime,
                                           PayMonth As String,
                                           OTHours As Decimal,
                                           PayRate As Decimal,
                                           OTAmount As Decimal)

        With OvertimeEntity
            .PayMonth = PayMonth
            .OTRate = 0
            .OTDays = 0
            .OTHours = OTHours
            .PayRate = PayRate
            .CompansationMethodID = 1
            .Fixed = True
            .OTAmount = OTAmount


            .Accrued = False


        End With

    End Sub

#End Region

#End Region

#Region "Update Data"

#Region "Overtime"



#End Region


#End Region

#Region "Sheets"

#Region "Salary Increase Sheet"

    ''' <summary>
    ''' Builds the sheet only for employees who have a salary increase movement in the pay month.
    ''' Rows are numbered after the view is built.
    ''' </summary>
    Public Function GetSalaryIncreasesSheetView(ClusterCode As String,
                                           PropertyCode As String,
                                           PayMonth As String,
                                           EmployeeTypes As List(Of String),
                                           EmployeeStateCode As String,
                                           CurrencyCode As String,
                                           LoginEmployeePropertyCode As String,
                                           LoginEmployeeNumber As String) As List(Of Views.Payroll.Sheets.SalaryIncrease) Implements Interfaces.PR.IPR.GetSalaryIncreasesSheetView

        Dim SalaryIncreasesSheetView As List(Of Views.Payroll.Sheets.SalaryIncrease)

        Dim SalaryIncreases As IQueryable(Of EmployeeMovement) = GetSalaryIncreasesQry(
                                                               ClusterCode,
                                                               PropertyCode,
                                                               PayMonth)


        ' The employee set is limited to those returned for the login employee's property and
        ' number, before the sheet filters are applied.
        Dim AllEmployeesInProperty As IQueryable(Of Employee) = GetHR.GetEmployeesByLoginEmployeeNumber(ClusterCode,
                                                                                                       LoginEmployeePropertyCode,
                                                                                                       LoginEmployeeNumber,
                                                                                                       PropertyCode,
                                                                                                       False)

        ' An employee is kept only if their type is in EmployeeTypes, their state and currency
        ' match, and at least one increase movement has their number. An empty EmployeeTypes list
        ' therefore yields no rows.
        Dim AllEmployeesInSheet As IQueryable(Of Employee) = From E In AllEmployeesInProperty
                                                Where EmployeeTypes.Any(Function(x) x = E.EmployeeTypeCode) _
                                                  AndAlso E.EmployeeStateCode = EmployeeStateCode _
                                                  AndAlso E.CurrencyCode = CurrencyCode _
                                                  AndAlso SalaryIncreases.Any(Function(x) x.EmployeeNumber = E.EmployeeNumber)

        SalaryIncreasesSheetView = CreateSalaryIncreaseView(ClusterCode,
                                                  PropertyCode,
                                                  AllEmployeesInSheet,
                                                  SalaryIncreases)
        ' RecordID is assigned in the order CreateSalaryIncreaseView returns the rows; for
        ' example, three rows get 1, 2 and 3. Any IDs set inside the view builder are overwritten.
        Dim RecordID As Integer = 1
        For Each SalaryIncreaseView As Views.Payroll.Sheets.SalaryIncrease In SalaryIncreasesSheetView
            SalaryIncreaseView.RecordID = RecordID
            RecordID += 1
        Next
        Return SalaryIncreasesSheetView

    End Function
    ''' <summary>
    ''' Same as GetSalaryIncreasesSheetView but without requiring an increase movement, so employees
    ''' with no increase are listed as well. ImportSalaryIncreasesSheet uses this full list to look
    ''' up current rows.
    ''' </summary>
    Public Function GetEmployeesSalaryIncreasesSheetView(ClusterCode As String,
                                           PropertyCode As String,
                                           PayMonth As String,
                                           EmployeeTypes As List(Of String),
                                           EmployeeStateCode As String,
                                           CurrencyCode As String,
                                           LoginEmployeePropertyCode As String,
                                           LoginEmployeeNumber As String) As List(Of Views.Payroll.Sheets.SalaryIncrease) Implements Interfaces.PR.IPR.GetEmployeesSalaryIncreasesSheetView

        Dim EmployeesSalaryIncreasesSheetView As List(Of Views.Payroll.Sheets.SalaryIncrease)


        Dim AllEmployeesInProperty As IQueryable(Of Employee) = GetHR.GetEmployeesByLoginEmployeeNumber(ClusterCode,
                                                                                                       LoginEmployeePropertyCode,
                                                                                                       LoginEmployeeNumber,
                                                                                                       PropertyCode,
                                                                                                       False)
        Dim AllEmployeesInSheet As IQueryable(Of Employee) = From E In AllEmployeesInProperty
                                                Where EmployeeTypes.Any(Function(x) x = E.EmployeeTypeCode) _
                                                  AndAlso E.EmployeeStateCode = EmployeeStateCode _
                                                  AndAlso E.CurrencyCode = CurrencyCode
        Dim SalaryIncreases As IQueryable(Of EmployeeMovement) = GetSalaryIncreasesQry(ClusterCode,
                                                               PropertyCode,
                                                               PayMonth)

        EmployeesSalaryIncreasesSheetView = CreateSalaryIncreaseView(ClusterCode,
                                          PropertyCode,
                                          AllEmployeesInSheet,
                                          SalaryIncreases)
        Dim RecordID As Integer = 1
        For Each SalaryIncreaseView As Views.Payroll.Sheets.SalaryIncrease In EmployeesSalaryIncreasesSheetView
            SalaryIncreaseView.RecordID = RecordID
            RecordID += 1
        Next
        Return EmployeesSalaryIncreasesSheetView

    End Function

    ''' <summary>
    ''' Only imported rows that match an employee on the current full sheet are returned. Nothing is
    ''' saved here; the returned rows carry a RecordState for the caller to act on.
    ''' </summary>
    Public Function ImportSalaryIncreasesSheet(ClusterCode As String,
                                               PropertyCode As String,
                                               PayMonth As String,
                                               EmployeeTypes As List(Of String),
                                               EmployeeStateCode As String,
                                               CurrencyCode As String,
                                               LoginEmployeePropertyCode As String,
                                               LoginEmployeeNumber As String,
                                               SalaryIncreases As List(Of Views.Payroll.Sheets.SalaryIncrease)) _
                                               As List(Of Views.Payroll.Sheets.SalaryIncrease) Implements Interfaces.PR.IPR.ImportSalaryIncreasesSheet
        Dim ImportedSalaryIncrease As New List(Of Views.Payroll.Sheets.SalaryIncrease)
        ' The blocked-employee query is checked with Any once for each incoming row, so each check
        ' can run as its own query.
        Dim BlockedEmployees As IQueryable(Of Employee) = GetST.GetBlockedEmployees(ClusterCode, PropertyCode)
        ' Because this list holds only employees who pass the type, state, currency and visibility
        ' filters, imported rows for anyone else find no match and are dropped silently.
        Dim CurrentSalaryIncreases As List(Of Views.Payroll.Sheets.SalaryIncrease) = GetEmployeesSalaryIncreasesSheetView(ClusterCode,
                                                                                                              PropertyCode,
                                                                                                              PayMonth,
                                                                                                              EmployeeTypes,
                                                                                                              EmployeeStateCode,
                                                                                                              CurrencyCode,
                                                                                                              LoginEmployeePropertyCode,
                                                                                                              LoginEmployeeNumber)

        For Each SalaryIncrease In SalaryIncreases
            If BlockedEmployees.Any(Function(x) x.EmployeeNumber = SalaryIncrease.EmployeeNumber) Then
                Continue For
            Else

                ' SingleOrDefault returns Nothing when there is no match, and the row is then
                ' skipped. It throws if the current sheet holds more than one row with the same
                ' employee number.
                Dim AffectedSalaryIncrease As Views.Payroll.Sheets.SalaryIncrease = CurrentSalaryIncreases.Where(Function(x) x.EmployeeNumber = SalaryIncrease.EmployeeNumber).SingleOrDefault
                'Update Exisisting One
                If AffectedSalaryIncrease IsNot Nothing Then

                    ' A positive current IncreaseAmount is treated as an existing increase to
                    ' modify. A zero or negative amount means the row is marked as newly added.
                    If AffectedSalaryIncrease.IncreaseAmount > 0 Then
                        With AffectedSalaryIncrease
                            .RecordState = RecordStates.Modified
                            .IncreaseAmount = SalaryIncrease.IncreaseAmount
                            ' NewSalary uses OldSalary from the current sheet, not from the imported
                            ' row, e.g. 1000 + 150 = 1150.
                            .NewSalary = SalaryIncrease.IncreaseAmount + .OldSalary

                        End With

                    Else
                        ' For example, a current row with increase 0 and OldSalary 1000, given an
                        ' imported increase of 200, becomes Added with NewSalary 1200.
                        With AffectedSalaryIncrease
                            .RecordState = RecordStates.Added
                            .IncreaseAmount = SalaryIncrease.IncreaseAmount
                            .NewSalary = SalaryIncrease.IncreaseAmount + .OldSalary

                        End With

                    End If
                    ' The object added is the current-sheet instance changed in place. If the
                    ' import holds the same employee twice, that same object is added twice and
                    ' keeps the values from the last row.
                    ImportedSalaryIncrease.Add(AffectedSalaryIncrease)
                End If

            End If


        Next

        ' Employees on the current sheet who have no imported row are left out of the result.
        Return ImportedSalaryIncrease


    End Function

#End Region

#End Region

End Class
End Namespace
