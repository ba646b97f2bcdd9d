' Builds labor and overtime sheet views for a payroll month and maintains overtime records,
' relying on the HR and ST managers for employees, monthly payroll and overtime documents. Read
' methods narrow a query to the employees the user may see, plus currency or document filters, and
' hand it to CreateLaborSheetView or CreateOvertimeSheetView. Write methods build or load an
' Overtime entity, validate it, compute its sheet values from the employee's monthly payroll, and
' stage it through OvertimePrst without committing. They then adjust accrued overtime through
' ConvertAccruedOvertime and finish with SaveChanges(Commit), so a caller can pass False to chain
' several operations into one save.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Entities
Imports Sheets = Raldano.Daltedex.Entities.Extensions.Views.Payroll.Sheets
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Core.Framework.Entities
Imports Raldano.Core.Framework.Entities.Expressions

Namespace Daltedex.Business.PR
Partial Public Class PR
    Inherits Raldano.Daltedex.Base.BusinessManagerBase

#Region "GetMonthlyLaborSheetView"

    ''' <summary>
    ''' An empty or null EmployeeStateCode keeps employees of every state, and CurrencyCode must
    ''' match the employee's currency exactly, so an empty currency matches only employees whose
    ''' currency equals it.
    ''' </summary>
    Public Function GetMonthlyLaborSheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                 ByVal CurrencyCode As String, ByVal EmployeeStateCode As String, ByVal UserID As Integer) As List(Of Sheets.Labor)

        ' This sequence is not materialized here; it is enumerated inside the Where predicate
        ' below when the returned query runs.
        Dim EmployeeNumberList = GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True).Where(Function(E) String.IsNullOrEmpty(EmployeeStateCode) OrElse E.EmployeeStateCode = EmployeeStateCode) _
                                                                                                      .Select(Function(E) E.EmployeeNumber)

        Dim SheetView As IQueryable(Of MonthlyPayrollLaborSheet) = _
            GetST().GetMonthlyPayrollLaborSheet(ClusterCode, PropertyCode, PayMonth) _
                   .Where(Function(L) EmployeeNumberList.Any(Function(x) x = L.EmployeeNumber) AndAlso
                                      L.MonthlyPayroll.Employee.CurrencyCode = CurrencyCode)

        Return CreateLaborSheetView(SheetView)

    End Function

#End Region

#Region "GetOvertimeSheetView"

    ''' <summary>
    ''' Returns the rows of one overtime document on one date, with rates already calculated for the
    ''' pay month, keeping only employees visible to UserID whose currency matches CurrencyCode.
    ''' </summary>
    Public Function GetOvertimeSheetViewByDocumentNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, _
                                                         ByVal OvertimeDate As Date, ByVal DocumentNumber As String, ByVal UserID As Integer, _
                                                         ByVal CurrencyCode As String) As List(Of Sheets.Overtime)

        Dim EmployeeList = GetHR().GetEmployeesByUserID(ClusterCode, PropertyCode, UserID, True).Select(Function(E) E)

        Dim SheetView As IQueryable(Of Overtime) =
            GetOvertimewithCalculatedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth).Where(Function(O) O.OTDate = OvertimeDate AndAlso
                                                                                                                O.DocumentNumber = DocumentNumber AndAlso
                                                                                                                EmployeeList.Any(Function(x) x.EmployeeNumber = O.EmployeeNumber) AndAlso
                                                                                                                O.Employee.CurrencyCode = CurrencyCode)

        Return CreateOvertimeSheetView(SheetView)

    End Function

    ''' <summary>
    ''' Unlike the by-document variant, this applies no user visibility or currency filter and
    ''' returns every overtime row of the employee in the pay month.
    ''' </summary>
    Public Function GetOvertimeSheetViewByEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, _
     ByVal EmployeeNumber As String) As List(Of Sheets.Overtime)
        Dim SheetView As IQueryable(Of Overtime) =
            GetOvertimewithCalculatedRateByPayrollMonth(ClusterCode, PropertyCode, PayMonth).Where(Function(E) E.EmployeeNumber = EmployeeNumber)
        Return CreateOvertimeSheetView(SheetView)
    End Function

    ''' <summary>
    ''' Starts from HR's sheet row and fills PayRate and OTSalary from the stored overtime record,
    ''' or falls back to HR's salary calculation when no usable record exists.
    ''' </summary>
    Public Function GetOvertimeDocumentSheetViewByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, _
                                                               ByVal PayMonth As String, ByVal OTDate As Date, _
                                                               ByVal DocumentNumber As String, ByVal EmployeeNumber As String) As Sheets.Overtime

        Dim HR As IHR = GetHR()
        Dim ST As IST = GetST()

        Dim Overtime As Overtime = GetOvertime(ClusterCode, PropertyCode, OTDate, DocumentNumber, EmployeeNumber)
        Dim Employee As Employee = HR.GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)
        Dim MonthlyPayroll As MonthlyPayroll = ST.GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)

        ' A Fixed record is treated as absent, so its stored rate and salary are ignored and the
        ' fallback values below are used.
        If Overtime IsNot Nothing AndAlso Overtime.Fixed Then Overtime = Nothing

        Dim OvertimeData As Sheets.Overtime = HR.GetOvertimeDocumentSheetViewByEmployeeNumber(ClusterCode, PropertyCode, PayMonth,
                                                                                       OTDate, DocumentNumber, EmployeeNumber)

        ' With no record, or a Fixed one, PayRate is 0 rather than any value HR put in the sheet
        ' row.
        OvertimeData.PayRate = If(Overtime IsNot Nothing, Overtime.PayRate, 0D)

        ' A stored record with a null OTSalary yields 0 through GetValueOrDefault and does not
        ' trigger the HR calculation; only an absent or Fixed record does.
        OvertimeData.OTSalary = If(Overtime IsNot Nothing, Overtime.OTSalary.GetValueOrDefault,
                                   HR.GetEmployeeOvertimeSalary(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber,
                                                                PayMonth, MonthlyPayroll))

        Return OvertimeData

    End Function

    ''' <summary>
    ''' Pass-through to HR for the document numbers of one overtime date in the pay month.
    ''' </summary>
    Public Function GetOvertimeDocuments(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                         ByVal OvertimeDate As DateTime) As List(Of String)
        Dim OvetimeDocuments As List(Of String) = GetHR().GetOvertimeDocuments(ClusterCode, PropertyCode, PayMonth, OvertimeDate)
        Return OvetimeDocuments
    End Function

    Public Function OvertimeDocumentExists(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                               ByVal OvertimeDate As DateTime, ByVal DocumentNumber As String) As Boolean
        Dim DocExists As Boolean = GetHR().OvertimeDocumentExists(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber)
        Return DocExists
    End Function

    ''' <summary>
    ''' Delegates to HR, which derives the employee's pay rate for the given date from the supplied
    ''' overtime rate.
    ''' </summary>
    Public Function GetOvertimePayRate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String,
                                               ByVal OvertimeDate As DateTime, ByVal EmployeeNumber As String, ByVal OvertimeRate As Decimal) As Decimal
        Dim OvetimePayRate As Decimal = GetHR().GetOvertimePayRate(ClusterCode, PropertyCode, PayMonth, OvertimeDate,
                                                                   EmployeeNumber, OvertimeRate)
        Return OvetimePayRate
    End Function

#End Region

#Region "InsertOvertime"

    ''' <summary>
    ''' Creates one overtime line. Validation runs before any payroll lookup, and
    ''' ConvertAccruedOvertime runs after CalculateOvertimesheet so it reads OTDays as the
    ''' calculation left them.
    ''' </summary>
    Public Sub InsertOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As DateTime,
                              ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal OvertimeTypeCode As String,
                              ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal, ByVal OvertimeHours As Decimal,
                              ByVal Accrued As Boolean, ByVal Commit As Boolean)

        ' Accrued maps to compensation method 2 and paid overtime to 1; UpdateOvertime writes the
        ' same mapping the other way round.
        Dim CompansationMethodID As Integer = If(Not Accrued, 1, 2)
        Dim Overtime As Overtime = InstantiateOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber,
                                                               EmployeeNumber, OvertimeTypeCode, OvertimeRate, OvertimeHours, PayRate,
                                                               CompansationMethodID, Nothing, False, False, False)


        ' Uses the insert-specific validation; updates call ValidateOvertime instead.
        ValidateOvertimeInsert(Overtime)

        Dim MonthlyPayroll As MonthlyPayroll = GetST().GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, EmployeeNumber)
        CalculateOvertimesheet(Overtime, MonthlyPayroll)
        ' Insert is staged with False so nothing is written until SaveChanges below.
        Dim OvertimePersist As New OvertimePrst(DataContext)
        OvertimePersist.Insert(Overtime, False)

        ' Accrued lines add their OTDays here as a positive amount; DeleteOvertime passes the same
        ' amount negated.
        If Overtime.CompansationMethodID = 2 Then ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, EmployeeNumber, Overtime.OTDays, False)

        SaveChanges(Commit)

    End Sub

#End Region

#Region "UpdateOvertime"

    ''' <summary>
    ''' Because records are looked up by employee number, changing the employee is done as delete
    ''' plus insert, both with Commit False so the single SaveChanges at the end covers them
    ''' together.
    ''' </summary>
    Public Sub UpdateOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal OvertimeDate As DateTime,
                                    ByVal DocumentNumber As String, ByVal OriginalEmployeeNumber As String, ByVal NewEmployeeNumber As String,
                                    ByVal OvertimeTypeCode As String, ByVal OvertimeRate As Decimal, ByVal PayRate As Decimal,
                                    ByVal OvertimeHours As Decimal, ByVal Accrued As Boolean, ByVal Commit As Boolean)

        ' Loaded before the branch but used only when the employee number is unchanged.
        Dim Overtime As Overtime = GetOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, OriginalEmployeeNumber)

        Dim CompansationMethodID As Integer = If(Accrued, 2, 1)

        If OriginalEmployeeNumber <> NewEmployeeNumber Then
            DeleteOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, OriginalEmployeeNumber, False)
            InsertOvertime(ClusterCode, PropertyCode, PayMonth, OvertimeDate, DocumentNumber,
                           NewEmployeeNumber, OvertimeTypeCode, OvertimeRate, PayRate, OvertimeHours, Accrued, False)
        Else
            ' Overwrites the loaded entity's fields in place, so validation and calculation below
            ' see the new values.
            SetOvertimeEntityData(Overtime, PayMonth, OvertimeTypeCode, OvertimeRate, OvertimeHours, PayRate, CompansationMethodID, Nothing, False, False)
            ValidateOvertime(Overtime)

            Dim MonthlyPayroll As MonthlyPayroll = GetST().GetEmployeeMonthlyPayroll(ClusterCode, PropertyCode, PayMonth, OriginalEmployeeNumber)
            CalculateOvertimesheet(Overtime, MonthlyPayroll)

            Dim OvertimePersist As New OvertimePrst(DataContext)
            OvertimePersist.Update(Overtime, False)
            ' Passes 0 as the day change, whatever the old and new accrual settings are.
            ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth,
                                         OriginalEmployeeNumber, 0, False)

        End If

        SaveChanges(Commit)

    End Sub

#End Region

#Region "DeleteOvertime"

    ''' <summary>
    ''' PayMonth, OTDays and the accrual flag are read before Delete, since the entity is removed
    ''' from the context afterwards.
    ''' </summary>
    Public Sub DeleteOvertime(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OvertimeDate As DateTime,
                             ByVal DocumentNumber As String, ByVal EmployeeNumber As String, ByVal Commit As Boolean)

        Dim Overtime As Overtime = GetOvertime(ClusterCode, PropertyCode, OvertimeDate, DocumentNumber, EmployeeNumber)
        Dim PayMonth As String = Overtime.PayMonth
        Dim OTDays As Decimal? = Overtime.OTDays
        Dim IsAccrued As Boolean = Overtime.CompansationMethodID = 2

        Dim OvertimePersist As New OvertimePrst(DataContext)
        OvertimePersist.Delete(Overtime, False)

        ' For an accrued line with OTDays 1.5 this passes -1.5, reversing what InsertOvertime
        ' added; a paid line passes 0. A null OTDays stays null after the multiplication.
        ConvertAccruedOvertime(ClusterCode, PropertyCode, PayMonth, EmployeeNumber,
                               If(Not IsAccrued, 0, -1 * OTDays), False)

        ' With Commit False the deletion stays pending, which lets UpdateOvertime follow it with
        ' an insert before saving.
        SaveChanges(Commit)

    End Sub

#End Region

End Class
End Namespace
