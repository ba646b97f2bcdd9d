' Keeps one employee's deduction list in step with an edited list, and exposes that list as a view
' with employee and deduction names filled in. UpdateEmployeeDeductions compares the incoming list
' with the stored rows, then inserts, updates or deletes each row through the private helpers.
' Each helper builds or loads the entity, validates it and stages the change with
' EmployeeDeductionPrst on the shared DataContext. Helpers are called with Commit set to False, so
' the whole edit is written by the single SaveChanges at the end of UpdateEmployeeDeductions.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.ST
Imports Raldano.Daltedex.Business.TK
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Constants
Imports Raldano.Daltedex.Entities.Extensions.Reports.Payroll
Imports Raldano.Daltedex.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Daltedex.Entities.Extensions.Views.Payroll.EmployeeProfile
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase

#Region " Deduction "

#Region " Employee Deduction "

    ''' <summary>
    ''' Builds one view row per stored deduction. Names come from each row's Employee and Deduction
    ''' navigation properties, while the cluster, property and employee keys are copied from the
    ''' arguments rather than from the row.
    ''' </summary>
    Public Function GetEmployeeDeductionsView(ClusterCode As String, PropertyCode As String, EmployeeNumber As String) As List(Of Views.Payroll.EmployeeProfile.Deduction)
        Return (From D In GetEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber)
                Select New Views.Payroll.EmployeeProfile.Deduction With {
                    .ClusterCode = ClusterCode,
                    .PropertyCode = PropertyCode,
                    .EmployeeNumber = EmployeeNumber,
                    .EmployeeShortName = D.Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = D.Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = D.Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = D.Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = D.Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = D.Employee.EmployeeFullNameAlternate,
                    .DeductionCode = D.DeductionCode,
                    .DeductionName = D.Deduction.DeductionName,
                    .DeductionNameAlternate = D.Deduction.DeductionNameAlternate,
                    .DeductionAmount = D.DeductionAmount}).ToList
    End Function

    ''' <summary>
    ''' Compares rows by DeductionCode alone. For example, an incoming list with codes A and B
    ''' against stored codes B and C inserts A, updates B's amount and deletes C.
    ''' </summary>
    Public Sub UpdateEmployeeDeductions(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, EmployeeDeductions As List(Of Views.Payroll.EmployeeProfile.Deduction))

        Dim LoadedEmployeeDeductions = GetEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber)

        ' Validate Not Duplicate Keys
        For Each EmployeeDeduction In EmployeeDeductions
            ' The count includes the current item, so a repeated code throws at its first
            ' occurrence, before SaveChanges is reached.
            If EmployeeDeductions.Where(Function(E) E.DeductionCode = EmployeeDeduction.DeductionCode).Count > 1 Then Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDeduction, String)(Function(T) T.DeductionCode))

            ' New Details & Modified Details
            If Not LoadedEmployeeDeductions.Any(Function(x) x.DeductionCode = EmployeeDeduction.DeductionCode) Then
                InsertEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, EmployeeDeduction.DeductionCode, EmployeeDeduction.DeductionAmount, False)
            Else
                ' The same code is passed as both the new and the original code, so this call
                ' always changes the amount in place and never takes the delete-and-insert path.
                UpdateEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, EmployeeDeduction.DeductionCode, EmployeeDeduction.DeductionAmount, EmployeeDeduction.DeductionCode, False)
            End If
        Next

        ' Deleted Details
        For Each LoadedEmployeeDeduction In LoadedEmployeeDeductions
            ' Stored codes that are absent from the incoming list are removed. An empty incoming
            ' list therefore deletes every stored deduction for the employee.
            If Not EmployeeDeductions.Any(Function(E) E.DeductionCode = LoadedEmployeeDeduction.DeductionCode) Then DeleteEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, LoadedEmployeeDeduction.DeductionCode, False)
        Next

        ' This is the only commit for the batch. Every helper call above passed Commit as False.
        SaveChanges(True)

    End Sub

    Private Sub InsertEmployeeDeduction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, Commit As Boolean)

        Dim EmployeeDeduction As New EmployeeDeduction With {.ClusterCode = ClusterCode, .PropertyCode = PropertyCode, .EmployeeNumber = EmployeeNumber, .DeductionCode = DeductionCode, .DeductionAmount = DeductionAmount}
        ' Validation runs before the Prst object is created, so a blocked employee, a duplicate
        ' code or a negative amount stops the insert before anything is staged.
        ValidateEmployeeDeductions(EmployeeDeduction, TransTypeEnum.Insert)

        Dim EmployeeDeductions As New EmployeeDeductionPrst(DataContext)
        EmployeeDeductions.Insert(EmployeeDeduction, Commit)

    End Sub

    Private Sub UpdateEmployeeDeduction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DeductionCode As String, DeductionAmount As Decimal, OriginalDeductionCode As String, Commit As Boolean)

        ' When the code is unchanged, the stored row is loaded and only its amount is changed.
        ' When the code changes, the old row is deleted and a new row is inserted under the new
        ' code.
        If OriginalDeductionCode = DeductionCode Then
            Dim EmployeeDeduction = GetEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, DeductionCode)
            EmployeeDeduction.DeductionAmount = DeductionAmount
            ValidateEmployeeDeductions(EmployeeDeduction, TransTypeEnum.Update)
            Dim EmployeeDeductions As New EmployeeDeductionPrst(DataContext)
            EmployeeDeductions.Update(EmployeeDeduction, Commit)
        Else
            Dim LoadedEmployeeDeduction = GetEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, OriginalDeductionCode)
            DeleteEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, OriginalDeductionCode, False)
            InsertEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, DeductionCode, DeductionAmount, False)
            ' Both the delete and the insert were staged uncommitted, so one save writes them
            ' together when Commit is requested.
            If Commit = True Then DataContext.SaveChanges()
        End If

    End Sub

    Private Sub DeleteEmployeeDeduction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DeductionCode As String, Commit As Boolean)

        Dim EmployeeDeduction = GetEmployeeDeduction(ClusterCode, PropertyCode, EmployeeNumber, DeductionCode)
        ValidateDeleteEmployeeDeduction(EmployeeDeduction)

        Dim EmployeeDeductions As New EmployeeDeductionPrst(DataContext)
        EmployeeDeductions.Delete(EmployeeDeduction, Commit)

    End Sub

    ''' <summary>
    ''' SingleOrDefault returns Nothing when no row has the code. It throws if more than one row
    ''' matches.
    ''' </summary>
    Private Function GetEmployeeDeduction(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, DeductionCode As String) As EmployeeDeduction
        Return (From D In GetEmployeeDeductions(ClusterCode, PropertyCode, EmployeeNumber) Where D.DeductionCode = DeductionCode).SingleOrDefault
    End Function

    Private Sub ValidateEmployeeDeductions(EmployeeDeduction As EmployeeDeduction, TransType As TransTypeEnum)

        ' Blocked employees are rejected for inserts and amount updates alike.
        If GetST.EmployeeIsBlocked(EmployeeDeduction.ClusterCode, EmployeeDeduction.PropertyCode, EmployeeDeduction.EmployeeNumber) Then
            Throw New EmployeeIsBlockedException
        End If

        Dim LoadedEmployeeDeductions = GetEmployeeDeductions(EmployeeDeduction.ClusterCode, EmployeeDeduction.PropertyCode, EmployeeDeduction.EmployeeNumber)

        ' Validate Not Duplicate Keys
        Select Case TransType
            ' The duplicate check applies only to inserts. An update targets a row that already
            ' exists, so its own code is expected to be present.
            Case TransTypeEnum.Insert
                If LoadedEmployeeDeductions.Count(Function(x) x.DeductionCode = EmployeeDeduction.DeductionCode) > 0 Then Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDeduction, String)(Function(T) T.DeductionCode))
        End Select

        If String.IsNullOrEmpty(EmployeeDeduction.DeductionAmount) Then Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDeduction, Decimal)(Function(T) T.DeductionAmount))
        ' A zero amount is accepted. A negative amount, such as -5, raises InvalidValueException.
        If EmployeeDeduction.DeductionAmount < 0 Then Throw New InvalidValueException(MainHelper.GetPropertyName(Of EmployeeDeduction, Decimal)(Function(T) T.DeductionAmount))

    End Sub

    ''' <summary>
    ''' Called by DeleteEmployeeDeduction before the row is staged for deletion.
    ''' </summary>
    Private Sub ValidateDeleteEmployeeDeduction(EmployeeDeduction As EmployeeDeduction)
    End Sub

#End Region

#End Region

End Class
End Namespace
