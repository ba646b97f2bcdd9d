Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.AnonymousTypes
Imports Raldano.Bayan.Entities.Extensions.Views.Attendance.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK

    Partial Public Class TK

#Region "Attendance records"

        ''' <summary>
        ''' The record delete (DeleteTkAttendenceRecord), under the contract's name.
        ''' </summary>
        Public Sub DeleteTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime, Optional ByVal Commit As Boolean = True) Implements ITK.DeleteTKAttendanceRecord
            ' All six arguments, Commit included, go unchanged to DeleteTkAttendenceRecord, a
            ' separate method whose name is spelled differently.
            DeleteTkAttendenceRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate, Commit)
        End Sub

        ''' <summary>
        ''' The contract's form without Commit, with the other overload's default (True).
        ''' </summary>
        Public Sub DeleteTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime) Implements ITK.DeleteTKAttendanceRecord
            ' A five-argument call binds here, because Visual Basic prefers an overload that needs
            ' no optional argument filled in. Passing True keeps the result the same as the other
            ' overload's default.
            DeleteTkAttendenceRecord(ClusterCode, PropertyCode, EmployeeNumber, TransTypeCode, StartDate, True)
        End Sub

#End Region

#Region "Not implemented in the first commit"

        ' ITK members that no code of the project calls and that no other file implements.

        Public Function GetAdminUnitsArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of AdminUnitsArray) Implements ITK.GetAdminUnitsArray
            Throw New NotImplementedException()
        End Function

        Public Function GetAttendanceMonitorMainDetailsView(ByVal ClusterCode As String, ByVal LocationID As Integer, ByVal CurrentDate As Date, ByVal Count As Integer) As List(Of Extensions.Views.Attendance.Monitor.MainDetails) Implements ITK.GetAttendanceMonitorMainDetailsView
            Throw New NotImplementedException()
        End Function

        Public Function GetAuditLogArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of AuditLogTablesArray) Implements ITK.GetAuditLogArray
            Throw New NotImplementedException()
        End Function

        Public Function GetDependantTypesArray(ByVal ClusterCode As String, ByVal SessionID As String) As IQueryable(Of DependantTypesArray) Implements ITK.GetDependantTypesArray
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeAttendanceMainView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As EmployeeAttendanceView Implements ITK.GetEmployeeAttendanceMainView
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeMaxMonthlyLeaveHours(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal VactionTypeCode As String) As Decimal Implements ITK.GetEmployeeMaxMonthlyLeaveHours
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeScheduledOffDaysCountOnPeriodByEmployeeNumber(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PeriodStartDate As Date, ByVal PeriodEndDate As Date) As Integer Implements ITK.GetEmployeeScheduledOffDaysCountOnPeriodByEmployeeNumber
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeTypeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeTypeCode As String, ByVal SessionID As String) As EmployeeTypesArray Implements ITK.GetEmployeeTypeArray
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeTypeArrays(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmployeeTypesArray) Implements ITK.GetEmployeeTypeArrays
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeeVactionBalanceEntity(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As EmployeeVacationBalance Implements ITK.GetEmployeeVactionBalanceEntity
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of EmployeesView) Implements ITK.GetEmployees
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployees(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, Optional ByVal UnitID As Integer = 0, Optional ByVal EmployeeStateCode As Char = Nothing) As IQueryable(Of EmployeesView) Implements ITK.GetEmployees
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmployeesArray) Implements ITK.GetEmployeesArray
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesForComboBox(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, Optional ByVal UnitID As Integer = 0, Optional ByVal EmployeeStateCode As Char = Nothing) As IQueryable(Of EmployeesView) Implements ITK.GetEmployeesForComboBox
            Throw New NotImplementedException()
        End Function

        Public Function GetEmployeesForEmployeesArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of EmployeesView) Implements ITK.GetEmployeesForEmployeesArray
            Throw New NotImplementedException()
        End Function

        Public Function GetEmploymentCheckListArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String) As IQueryable(Of EmploymentCheckListArray) Implements ITK.GetEmploymentCheckListArray
            Throw New NotImplementedException()
        End Function

        Public Function GetGenders() As IQueryable(Of Gender) Implements ITK.GetGenders
            Throw New NotImplementedException()
        End Function

        Public Function GetLeaveDeduction(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String) As MonthlyLeaf Implements ITK.GetLeaveDeduction
            Throw New NotImplementedException()
        End Function

        Public Function GetLeaveDeductions(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As IQueryable(Of MonthlyLeaf) Implements ITK.GetLeaveDeductions
            Throw New NotImplementedException()
        End Function

        Public Function GetLeaveDeductionsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal StartDate As DateTime, ByVal EndDate As DateTime, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal UserID As Integer) As List(Of LeaveDeductionViews) Implements ITK.GetLeaveDeductionsView
            Throw New NotImplementedException()
        End Function

        Public Function GetLocationNextAutoPostTime(ByVal ClusterCode As String, ByVal LocationID As Integer) As TimeSpan? Implements ITK.GetLocationNextAutoPostTime
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthlyLatencies(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal ShifMode As String, ByVal UserID As Integer) As IQueryable(Of MonthlyLatency) Implements ITK.GetMonthlyLatencies
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthlyLatenciesView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayMonth As String, ByVal UnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String, ByVal ShifMode As String, ByVal UserID As Integer) As List(Of MonthlyLatencisView) Implements ITK.GetMonthlyLatenciesView
            Throw New NotImplementedException()
        End Function

        Public Function GetMonthlyLatency(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal PayMonth As String) As MonthlyLatency Implements ITK.GetMonthlyLatency
            Throw New NotImplementedException()
        End Function

        Public Function GetNotPostedVacationCountsInTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal employees As List(Of String)) As List(Of EmployeeCurrentBalcancesView) Implements ITK.GetNotPostedVacationCountsInTKDailySheet
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupationGrades(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal OccupationCode As String) As IQueryable(Of OccupationGrade) Implements ITK.GetOccupationGrades
            Throw New NotImplementedException()
        End Function

        Public Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation) Implements ITK.GetOccupations
            Throw New NotImplementedException()
        End Function

        Public Function GetPayrollMonthsIncludingNextPayrollMonth(ByVal ClusterCode As String, ByVal PropertyCode As String) As List(Of PayrollMonth) Implements ITK.GetPayrollMonthsIncludingNextPayrollMonth
            Throw New NotImplementedException()
        End Function

        Public Function GetSummationApprovedTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal PayRollMonth As String, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal AdminUnitID As Integer, ByVal OccupationCode As String, ByVal EmployeeTypeCode As String) As List(Of MonthlyLatencisView) Implements ITK.GetSummationApprovedTKDailySheet
            Throw New NotImplementedException()
        End Function

        Public Function GetTKAttendanceRecord(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal TransTypeCode As String, ByVal StartDate As DateTime) As TKRecord Implements ITK.GetTKAttendanceRecord
            Throw New NotImplementedException()
        End Function

        Public Function GetTKAttendanceRecords(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EmployeeNumber As String) As IQueryable(Of TKRecord) Implements ITK.GetTKAttendanceRecords
            Throw New NotImplementedException()
        End Function

        Public Function GetTKAttendanceRecordsView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal EmployeeNumber As String, ByVal UseAlternateNames As Boolean, ByVal EmployeeNameMode As Extensions.Constants.EmployeeNamesModeEnum) As IQueryable(Of TKRecordsView) Implements ITK.GetTKAttendanceRecordsView
            Throw New NotImplementedException()
        End Function

        Public Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DateFromPrm As Date, ByVal DateToPrm As Date) As IQueryable(Of TKDailySheet) Implements ITK.GetTKDailySheet
            Throw New NotImplementedException()
        End Function

        Public Function GetTKDailySheet(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal UnitID As Integer, ByVal OccupationCode As List(Of String), ByVal EmployeeTypeCode As List(Of String), ByVal EmployeeStateCode As List(Of String), ByVal EmployeesList As List(Of String)) As IQueryable(Of TKDailySheet) Implements ITK.GetTKDailySheet
            Throw New NotImplementedException()
        End Function

        Public Function GetTKDailySheetView(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer, ByVal AttendenceView As Extensions.Constants.AttendenceSheetViewsEnum, ByVal TkFromDate As Date, ByVal TkToDate As Date, ByVal UnitID As Integer?, ByVal OccupationCode As List(Of String), ByVal EmployeeTypeCode As List(Of String), ByVal EmployeeStateCode As List(Of String), ByVal EmployeesList As List(Of String), ByVal EmployeeNameMode As Extensions.Constants.EmployeeNamesModeEnum) As IQueryable(Of AttendenceSheetView) Implements ITK.GetTKDailySheetView
            Throw New NotImplementedException()
        End Function

        Public Function GetTKEmployeeDepartureDate(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal DayDate As Date) As Date? Implements ITK.GetTKEmployeeDepartureDate
            Throw New NotImplementedException()
        End Function

        Public Function GetTKTransTypes() As IQueryable(Of TKTransType) Implements ITK.GetTKTransTypes
            Throw New NotImplementedException()
        End Function

        Public Function GetUnitAndItsChildsOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of Occupation) Implements ITK.GetUnitAndItsChildsOccupations
            Throw New NotImplementedException()
        End Function

        Public Function GetUnitAndItsChildsOccupationsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer, ByVal UserID As Integer) As IQueryable(Of Occupation) Implements ITK.GetUnitAndItsChildsOccupationsByUserID
            Throw New NotImplementedException()
        End Function

        Public Function GetUnitOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UnitID As Integer) As IQueryable(Of UnitOccupation) Implements ITK.GetUnitOccupations
            Throw New NotImplementedException()
        End Function

        Public Function GetVacationTypes() As IQueryable(Of VacationType) Implements ITK.GetVacationTypes
            Throw New NotImplementedException()
        End Function

        Public Function IFTKRecordApprovedInDailySheet(ByVal TKRecordEntity As TKRecord) As Boolean Implements ITK.IFTKRecordApprovedInDailySheet
            Throw New NotImplementedException()
        End Function

        Public Function ProcessTKRecordFromDevice(ByVal ClusterCode As String, ByVal SwipeDate As Date, ByVal DirectionCode As String, ByVal TKNumber As String, ByVal DeviceNumber As String, ByVal FunctionKey As String) As String Implements ITK.ProcessTKRecordFromDevice
            Throw New NotImplementedException()
        End Function

        Public Function TKBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String) As Boolean Implements ITK.TKBlocked
            Throw New NotImplementedException()
        End Function

        Public Function TKBlocked(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal LoginUserID As Integer) As Boolean Implements ITK.TKBlocked
            Throw New NotImplementedException()
        End Function

        Public Sub AutoCloseTKRecords(ByVal ClusterCode As String, ByVal LocationID As Integer) Implements ITK.AutoCloseTKRecords
            Throw New NotImplementedException()
        End Sub

        Public Sub BlockTK(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) Implements ITK.BlockTK
            Throw New NotImplementedException()
        End Sub

        Public Sub ClearFilterTables(ByVal SeesionID As String) Implements ITK.ClearFilterTables
            Throw New NotImplementedException()
        End Sub

        Public Sub DeleteEmployeesTypeArray(ByVal EmployeeTypeArrays As EmployeeTypesArray, Optional ByVal Commit As Boolean = False) Implements ITK.DeleteEmployeesTypeArray
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer) Implements ITK.InsertAdminUnitArray
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertEmployeeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumber As String) Implements ITK.InsertEmployeeArray
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertEmployeesTypeArray(ByVal EmployeeTypeArrays As EmployeeTypesArray, Optional ByVal Commit As Boolean = False) Implements ITK.InsertEmployeesTypeArray
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertLeaveDeduction(ByVal LeaveDeductionEntity As MonthlyLeaf) Implements ITK.InsertLeaveDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub InsertTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True) Implements ITK.InsertTKAttendanceRecord
            Throw New NotImplementedException()
        End Sub

        Public Sub ReleaseTK(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) Implements ITK.ReleaseTK
            Throw New NotImplementedException()
        End Sub

        Public Sub RemoveAdminUnitArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal UnitID As Integer) Implements ITK.RemoveAdminUnitArray
            Throw New NotImplementedException()
        End Sub

        Public Sub RemoveEmployeeArray(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumber As String) Implements ITK.RemoveEmployeeArray
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveAdminUnitsSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal AdminUnitIDs As List(Of Integer)) Implements ITK.SaveAdminUnitsSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveAuditLogArraysSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal TabelNames As List(Of String)) Implements ITK.SaveAuditLogArraysSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveDegreeArraysSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal DegreeCodes As List(Of String)) Implements ITK.SaveDegreeArraysSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveDependantTypesSelection(ByVal ClusterCode As String, ByVal SessionID As String, ByVal DependantTypeCodes As List(Of String)) Implements ITK.SaveDependantTypesSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveEmployeeTypesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal SelectedEmployeeTypeArraysTypeCodes As List(Of String)) Implements ITK.SaveEmployeeTypesSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveEmployeesSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal EmployeeNumbers As List(Of Object)) Implements ITK.SaveEmployeesSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub SaveEmploymentCheckListSelection(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal SessionID As String, ByVal ECCodes As List(Of String)) Implements ITK.SaveEmploymentCheckListSelection
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateEmployeeStatisticsInEditAttendance(ByRef TkDailySheet As TKDailySheet) Implements ITK.UpdateEmployeeStatisticsInEditAttendance
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateLeaveDeduction(ByVal LeaveDeductionEntity As MonthlyLeaf) Implements ITK.UpdateLeaveDeduction
            Throw New NotImplementedException()
        End Sub

        Public Sub UpdateTKAttendanceRecord(ByVal TKRecordEntity As TKRecord, Optional ByVal Commit As Boolean = True) Implements ITK.UpdateTKAttendanceRecord
            Throw New NotImplementedException()
        End Sub

#End Region

    End Class

End Namespace
