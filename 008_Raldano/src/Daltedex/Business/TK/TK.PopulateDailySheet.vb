' Fills the TKDailySheet table with one row per employee per calendar day, for the days spanning a
' range of payroll months, and gathers employees and payroll months for the same cluster and
' property. PopulateDailySheetByEmployeeNumber turns two month strings into a list of day strings.
' It passes that list to GetPopulateDailySheetCommandText, which builds a single INSERT ...
' SELECT, and runs the command on the caller's connection. It then closes that connection and
' calls UpdateVacationDaysInDailySheet for the same dates and employee.
Imports System.Data.SqlClient
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.TK
    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

#Region "Fields"
#End Region

#Region "Functions"

#Region "Public Functions"


#End Region
#Region "Helper Functions"

        ''' <summary>
        ''' Keeps only employees with at least one debit vacation (Credit False, AdjustmentFlag "N")
        ''' that has an end date. The query stays an IQueryable, so the filter runs in the store
        ''' when enumerated.
        ''' </summary>
        Private Function GetEmployeesWithDebitVacationForPopulateDailySheet(ClusterCode As String, PropertyCode As String, IncludeArchived As String, FromDate As Date, ToDate As Date) As IQueryable(Of Employee)
            Dim Employees = GetST.GetEmployees(ClusterCode, PropertyCode, IncludeArchived)
            ' A vacation counts when any of its days falls inside the range, inclusive, as in
            ' UpdateVacationDaysInDailySheet.
            Return Employees.Where(Function(employee) employee.EmployeeVacations.Where(Function(vacation) vacation.Credit = False AndAlso vacation.AdjustmentFlag = "N" AndAlso vacation.EndDate.HasValue AndAlso (vacation.StartDate <= ToDate AndAlso vacation.EndDate >= FromDate)).Count > 0)
        End Function

        ''' <summary>
        ''' Builds, as one string, an INSERT that pairs each matching employee with each date in
        ''' DateList. The rows are joined to the employee's default shift for hours. Flags and
        ''' vacation codes are derived per row, and only pairs not already in TKDailySheet are
        ''' inserted.
        ''' </summary>
        Private Function GetPopulateDailySheetCommandText(ClusterCode As String, PropertyCode As String, DateList As List(Of String), IncludeArchived As Boolean, EmployeeNumber As String) As String
            Dim Sql As String
            Dim SubDates As String = Nothing
            ' Single quotes are doubled because these values are placed inside quoted string
            ' literals throughout the text.
            ClusterCode = Replace(ClusterCode, "'", "''")
            PropertyCode = Replace(PropertyCode, "'", "''")
            ' For ["01/03/2024", "02/03/2024"] this gives "Select '01/03/2024' as TKDate  Union
            ' Select '02/03/2024' as TKDate ". Union also drops repeated dates, and the derived
            ' table has rows only if DateList has entries.
            For i As Integer = 0 To DateList.Count - 1
                SubDates += "Select '" & DateList(i) & "' as TKDate "
                If i <> DateList.Count - 1 Then
                    SubDates += " Union "
                End If
            Next

            Sql = "Insert Into TKDailySheet (ClusterCode,PropertyCode , EmployeeNumber, TKDate , ShiftCode ,ScheduledHours ,VacationAddedByHR ,Approved ,Posted ,ScheduledVacationTypeCode ,VacationTypeCode )"
            Sql &= "("
            Sql &= "SELECT        ClusterCode, PropertyCode, EmployeeNumber, TKDate, DefaultShiftCode AS ShiftCode, WorkingHours AS ScheduledHours, "
            ' A debit vacation covering the day marks the row as HR-added, approved and posted
            ' together.
            Sql &= "Case When HasVacation = 1 Then 1 else 0  end  as VacationAddedByHR ,"
            Sql &= "Case When HasVacation = 1 Then 1 else 0  end  as Approved ,"
            Sql &= "Case When HasVacation = 1 Then 1 else 0  end  as Posted ,"
            ' A day gets the setup's off-day vacation type as scheduled only if it is an off day
            ' and falls on or after StartDate and on or before TerminationDate.
            Sql &= "  CASE WHEN CASE WHEN StartDate > TKDate THEN 0 ELSE CASE WHEN TerminationDate < TKDate THEN 0 ELSE 1 END END <> 0 THEN CASE WHEN Offday <> 0 THEN "
            Sql &= "  (SELECT        OffdayVacationTypeCode "
            Sql &= "FROM            AttendanceSetup "
            Sql &= "WHERE        ClusterCode = '" & ClusterCode & "' AND PropertyCode = '" & PropertyCode & "') ELSE NULL END ELSE NULL END AS ScheduledVacationTypeCode, "
            ' A debit vacation covering TKDate takes priority and supplies its own type code;
            ' otherwise the off-day rule below applies.
            Sql &= "Case When (Select VacationTypeCode From EmployeeVacations Where ClusterCode=EmployeesDailySheet.ClusterCode And  PropertyCode=EmployeesDailySheet.PropertyCode and EmployeeNumber=EmployeesDailySheet.EmployeeNumber "
            Sql &= " and  Credit=0 And  AdjustmentFlag='N' And TKDate between StartDate And EndDate) is not null  then (Select VacationTypeCode From EmployeeVacations Where ClusterCode=EmployeesDailySheet.ClusterCode And  "
            Sql &= " propertyCode=EmployeesDailySheet.propertyCode and EmployeeNumber=EmployeesDailySheet.employeenumber and  Credit=0 And  AdjustmentFlag='N' And TKDate between StartDate And EndDate) else "
            ' Offday is 0 or 1, so the bitwise AND yields 1 only on an off day whose off-day
            ' vacation type has an odd MonthlyAutoCredit. For example, 1 & 1 = 1 gives the off-day
            ' code, while 0 & 1 = 0 gives null.
            Sql &= "CASE WHEN CASE WHEN TerminationDate < TKDate THEN 0 ELSE 1 END <> 0 THEN CASE WHEN Offday &"
            Sql &= "    (SELECT        isnull(MonthlyAutoCredit, 0) "
            Sql &= "   FROM            VacationTypes "
            Sql &= "WHERE        ClusterCode = '" & ClusterCode & "' AND propertyCode = '" & PropertyCode & "' AND VacationTypeCode = "
            Sql &= " (SELECT        OffdayVacationTypeCode "
            Sql &= "FROM            AttendanceSetup "
            Sql &= "  WHERE        ClusterCode = '" & ClusterCode & "' AND PropertyCode = '" & PropertyCode & "')) = 1 THEN "
            Sql &= " (SELECT        OffdayVacationTypeCode "
            Sql &= " FROM            AttendanceSetup "
            Sql &= "  WHERE        ClusterCode = '" & ClusterCode & "' AND PropertyCode = '" & PropertyCode & "') ELSE null END ELSE  "
            Sql &= "null END END AS VacationTypeCode "
            Sql &= "FROM            (SELECT        E.ClusterCode, E.PropertyCode, E.EmployeeNumber, D.TKDate, E.DefaultShiftCode,  S.WorkingHours, E.EmployeeStateCode, E.StartDate, "
            Sql &= "Case When (Select EmployeeNumber From Employeevacations Where ClusterCode= E.ClusterCode and PropertyCode = E.PropertyCode and "
            Sql &= "EmployeeNumber=E.EmployeeNumber and AdjustmentFlag='N' and Credit=0  and AddedBySystem=0 and AddedBySystem=0 and  TKDate between StartDate And EndDate  ) is not null Then 1 else 0  end  as HasVacation ,"
            ' The weekday index is compared with the employee's Offday1 and Offday2, falling back
            ' to the shift's values when those are null. With DATEFIRST 7, Sunday gives 0 and
            ' Saturday gives 6.
            Sql &= "  E.TerminationDate, CASE WHEN (DATEPART(dw, D .TKDate) - 1) = isnull((E.Offday1), "
            Sql &= "(SELECT        Offday1 "
            Sql &= "FROM            TKShifts "
            Sql &= "WHERE        ClusterCode = '" & ClusterCode & "' AND propertyCode = '" & PropertyCode & "' AND ShiftCode = E.DefaultShiftCode)) THEN 1 WHEN (DATEPART(dw, D .TKDate) - 1) "
            Sql &= "= isnull((E.Offday2), "
            Sql &= "(SELECT        Offday2 "
            Sql &= "FROM            TKShifts "
            Sql &= "WHERE        ClusterCode = '" & ClusterCode & "' AND propertyCode = '" & PropertyCode & "' AND ShiftCode = E.DefaultShiftCode)) THEN 1 ELSE 0 END AS OFFDay "
            Sql &= "FROM            Employees AS E CROSS JOIN "
            Sql &= "(" & SubDates & ") AS D INNER JOIN "
            ' Because of the inner join, an employee whose DefaultShiftCode has no TKShifts row in
            ' this cluster and property produces no rows.
            Sql &= " (Select * From TKShifts Where ClusterCode = '" & ClusterCode & "' And PropertyCode = '" & PropertyCode & "') AS S ON E.ClusterCode = '" & ClusterCode & "' AND E.PropertyCode = '" & PropertyCode & "' AND E.DefaultShiftCode = S.ShiftCode "
            ' Days before the employee's StartDate are never inserted.
            Sql &= " WHERE        (E.ClusterCode = '" & ClusterCode & "') AND (E.PropertyCode = '" & PropertyCode & "')  and D.TKDate >= E.StartDate  "
            If Not IncludeArchived Then
                Sql &= "And E.Archived = 0 "
            End If
            ' A Nothing EmployeeNumber leaves the query covering every employee of the property.
            If EmployeeNumber IsNot Nothing Then
                Sql &= "And E.EmployeeNumber = '" & Replace(EmployeeNumber, "'", "''") & "'"
            End If
            Sql &= ") AS EmployeesDailySheet "
            ' This check makes reruns add only missing employee-day rows and leave existing rows
            ' unchanged.
            Sql &= "Where Not Exists (Select ClusterCode , PropertyCode , EmployeeNumber,TKDate From TKDailySheet Where ClusterCode= '" & ClusterCode & "' And PropertyCode = '" & PropertyCode & "' And EmployeeNumber = EmployeesDailySheet.EmployeeNumber And TKDate= EmployeesDailySheet.TKDate )"
            Sql &= ")  "
            Return Sql
        End Function

        Private Function GetPayrollMonths(ClusterCode As String, PropertyCode As String) As IQueryable(Of PayrollMonth)
            Dim PayrollMonthPersistence = New Persistence.DBContext.PayrollMonthPrst(DataContext)
            Dim PayrollMonths = PayrollMonthPersistence.GetAll()
            Dim Result = PayrollMonths.Where(Function(P) P.ClusterCode = ClusterCode AndAlso P.PropertyCode = PropertyCode)
            Return Result
        End Function

        ''' <summary>
        ''' FromPayMonth and ToPayMonth are read as month/year, e.g. "03/2024" becomes New
        ''' Date(2024, 3, 1). The range covers the first month's StartDate through the last month's
        ''' EndDate.
        ''' </summary>
        Private Sub PopulateDailySheetByEmployeeNumber(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, FromPayMonth As String, ToPayMonth As String, SqlConnection As SqlConnection)
            Dim FromPayrollMonth = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, New Date(FromPayMonth.Split("/")(1).ToString().PadLeft(2, "0"), FromPayMonth.Split("/")(0), 1))
            Dim ToPayrollMonth = GetST.GetFakePayrollMonth(ClusterCode, PropertyCode, New Date(ToPayMonth.Split("/")(1).ToString().PadLeft(2, "0"), ToPayMonth.Split("/")(0), 1))
            Dim DateList = New List(Of String)
            ' Both ends are inclusive. A range from 01/03/2024 to 31/03/2024 gives 31 strings in
            ' dd/MM/yyyy form.
            Dim i As Date = FromPayrollMonth.StartDate
            While i <= ToPayrollMonth.EndDate
                DateList.Add(Format(i.Date, "dd/MM/yyyy"))
                i = DateAdd(DateInterval.Day, 1, i)
            End While
            Dim SqlCommand = New SqlCommand
            SqlCommand.CommandTimeout = 600
            SqlCommand.Connection = SqlConnection
            ' The dmy setting is prepended so SQL Server reads the dd/MM/yyyy literals as
            ' day-month-year when comparing them with date columns.
            SqlCommand.CommandText = "Set dateformat 'dmy'"
            ' Archived employees are always excluded on this path.
            SqlCommand.CommandText &= GetPopulateDailySheetCommandText(ClusterCode, PropertyCode, DateList, False, EmployeeNumber)
            SqlCommand.ExecuteNonQuery()
            ' The connection passed in by the caller is closed here, before the vacation update
            ' runs.
            SqlConnection.Close()
            UpdateVacationDaysInDailySheet(ClusterCode, PropertyCode, True, FromPayrollMonth.StartDate, ToPayrollMonth.EndDate, EmployeeNumber)
        End Sub

#End Region

#End Region

    End Class
End Namespace
