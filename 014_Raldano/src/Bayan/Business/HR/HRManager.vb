' Records, edits and removes employee vacation entries, and picks the entries eligible for
' retraction on a given date. Each public entry point builds or looks up an EmployeeVacation keyed
' by cluster, property, employee, vacation type, adjustment flag and start date, then hands it to
' the entity-level insert, update or delete overloads. The caller's booleans map to one adjustment
' flag: "A" for an adjustment, "D" for a credit, otherwise "N". A Commit argument decides whether
' changes are saved right away or left for a later SaveChanges on DataContext.
Option Strict On
Option Explicit On

Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities.Extensions
Imports System.Data.Entity
Imports Raldano.Bayan.EntityFramework.Extensions


Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits Raldano.Bayan.Base.BusinessManagerBase


#Region "Vacation"

#Region "Employee Vacation"

        ''' <summary>
        ''' Builds a manual, unposted vacation and inserts it for the looked-up employee. Adjustment
        ''' takes precedence over Credit when choosing the flag, so Adjustment=True with Credit=True
        ''' yields "A".
        ''' </summary>
        Public Sub InsertEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Adjustment As Boolean, ByVal VacationDays As Decimal, ByVal Credit As Boolean, ByVal Description As String, ByVal UserID As Integer, ByVal Commit As Boolean)

            Dim Employee As Employee
            Dim Vacation As New EmployeeVacation

            Vacation.ClusterCode = ClusterCode
            Vacation.PropertyCode = PropertyCode
            Vacation.EmployeeNumber = EmployeeNumber
            Vacation.VacationTypeCode = VacationTypeCode
            ' Only the date part is stored, so a start of 14:30 becomes midnight of the same day,
            ' and key lookups match on whole days.
            Vacation.StartDate = StartDate.Date
            Vacation.EndDate = EndDate.Date
            Vacation.AddedBySystem = False
            Vacation.Posted = False
            Vacation.PayMonth = Nothing
            Vacation.Credit = Credit
            Vacation.VacationDescription = Description

            If Adjustment Then
                Vacation.AdjustmentFlag = "A"
            ElseIf Credit Then
                Vacation.AdjustmentFlag = "D"
            Else
                Vacation.AdjustmentFlag = "N"
            End If

            Vacation.VacationDays = VacationDays

            Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' The fourth argument is False here, while the prepayment insert passes True for it.
            InsertEmployeeVacation(Employee, Vacation, UserID, False, True, Commit)

        End Sub

        ''' <summary>
        ''' Edits in place when the key fields are unchanged; otherwise deletes the old row and
        ''' inserts a new one, because the flag and start date identify the row.
        ''' </summary>
        Public Sub UpdateEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal Adjustment As Boolean, ByVal Credit As Boolean, ByVal VacationDays As Decimal, ByVal Description As String, ByVal OriginalAdjustmentFlag As String, ByVal OriginalStartDate As Date, ByVal OriginalEndDate As Date, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.UpdateEmployeeVacation

            Dim AdjustmentFlag As String
            Dim Vacation As EmployeeVacation
            Dim Manager As HR

            ' Same flag rule as the insert, so the new flag can be compared with the caller's
            ' original flag.
            If Adjustment Then
                AdjustmentFlag = "A"
            ElseIf Credit Then
                AdjustmentFlag = "D"
            Else
                AdjustmentFlag = "N"
            End If

            Manager = GetInstant()
            ' Locates the existing row by its original flag and start date, since the new values
            ' may differ.
            Vacation = Manager.GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, OriginalAdjustmentFlag, OriginalStartDate)

            ' For example, moving StartDate by a day, or turning Credit on for an "N" row so the
            ' flag becomes "D", takes the delete-and-insert branch.
            If OriginalAdjustmentFlag = AdjustmentFlag AndAlso OriginalStartDate = StartDate AndAlso OriginalEndDate = EndDate Then
                Vacation.Credit = Credit
                Vacation.VacationDays = VacationDays
                Vacation.VacationDescription = Description
                UpdateEmployeeVacation(Vacation, UserID, True, Commit)
            Else
                ' Both the delete and the insert run with commit False, so the single SaveChanges
                ' below, when Commit is set, stores the swap together.
                DeleteEmployeeVacation(Vacation, UserID, True, False)
                InsertEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, StartDate, EndDate, Adjustment, VacationDays, Credit, Description, UserID, False)
                If Commit Then
                    DataContext.SaveChanges()
                End If
            End If

        End Sub

        ''' <summary>
        ''' Removes the row matching the full key and saves at once; throws EntityNotExistException
        ''' when no row matches.
        ''' </summary>
        Public Sub DeleteEmployeeVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal AdjustmentFlag As String, ByVal UserID As Integer)

            Dim Vacation As EmployeeVacation = GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, AdjustmentFlag, StartDate)

            If Vacation IsNot Nothing Then
                DeleteEmployeeVacation(Vacation, UserID, True, True)
            Else
                Throw New EntityNotExistException
            End If

        End Sub

#End Region

#Region "Employee Prepayment Vacation"

        ''' <summary>
        ''' Creates a non-adjustment "N" vacation tied to a prepayment, after confirming the
        ''' employee exists.
        ''' </summary>
        Public Sub InsertEmployeePrepaymentVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal VacationDays As Decimal, ByVal Description As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.InsertEmployeePrepaymentVacation

            Dim Employee As Employee
            Dim Vacation As New EmployeeVacation

            Vacation.ClusterCode = ClusterCode
            Vacation.PropertyCode = PropertyCode
            Vacation.EmployeeNumber = EmployeeNumber
            Vacation.VacationTypeCode = VacationTypeCode
            Vacation.StartDate = StartDate
            Vacation.EndDate = EndDate
            ' The stored day count comes from GetEmployeeVacationDays over the start and end
            ' dates.
            Vacation.VacationDays = GetEmployeeVacationDays(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, StartDate, EndDate, False)
            Vacation.AdjustmentFlag = "N"
            Vacation.PrepaymentID = PrepaymentID
            Vacation.Credit = False
            Vacation.AddedBySystem = False
            Vacation.Posted = False
            Vacation.PayMonth = Nothing

            Employee = GetEmployee(ClusterCode, PropertyCode, EmployeeNumber)

            ' Throws EmployeeNotExistsException before any insert when the employee lookup returns
            ' Nothing.
            If Employee Is Nothing Then
                Throw New EmployeeNotExistsException
            End If

            InsertEmployeeVacation(Employee, Vacation, UserID, True, True, Commit)

        End Sub

        ''' <summary>
        ''' Finds the prepayment vacation under flag "N", the flag it is inserted with, and changes
        ''' only end date, days and description; the start date stays fixed because it is part of
        ''' the lookup key.
        ''' </summary>
        Public Sub UpdateEmployeePrepaymentVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal EndDate As Date, ByVal VacationDays As Decimal, ByVal Description As String, ByVal PrepaymentID As Integer, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.UpdateEmployeePrepaymentVacation

            Dim Vacation As EmployeeVacation = GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, "N", StartDate)

            If Vacation Is Nothing Then
                Throw New EntityNotExistException
            End If

            Vacation.EndDate = EndDate
            Vacation.VacationDays = VacationDays
            Vacation.VacationDescription = Description

            UpdateEmployeeVacation(Vacation, UserID, True, Commit)

        End Sub

        ''' <summary>
        ''' Deletes the "N" vacation starting on StartDate, honouring Commit, or throws
        ''' EntityNotExistException when none exists.
        ''' </summary>
        Public Sub DeleteEmployeePrepaymentVacation(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String, ByVal VacationTypeCode As String, ByVal StartDate As Date, ByVal UserID As Integer, ByVal Commit As Boolean) Implements IHR.DeleteEmployeePrepaymentVacation

            Dim Vacation As EmployeeVacation = GetEmployeeVacation(ClusterCode, PropertyCode, EmployeeNumber, VacationTypeCode, "N", StartDate)

            If Vacation IsNot Nothing Then
                DeleteEmployeeVacation(Vacation, UserID, True, Commit)
            Else
                Throw New EntityNotExistException
            End If

        End Sub

#End Region

#End Region



#Region "HR Actions"

        ''' <summary>
        ''' Returns unposted, manually added "N" vacations added through TK whose inclusive date
        ''' range contains RetractDate. The If(..., False) wrapper makes a condition that evaluates
        ''' to Nothing count as not matching.
        ''' </summary>
        Private Function GetEmployeeVacationsForAttendanceSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "N" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = True, False)) _
                        .ToList

        End Function

        ''' <summary>
        ''' Same filter as the attendance-sheet version, except that it keeps only vacations where
        ''' AddedByTK is False. A retract date of the 10th matches a range from the 1st to the 10th,
        ''' because both bounds are inclusive.
        ''' </summary>
        Private Function GetEmployeeVacationsForHRSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "N" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = False, False)) _
                        .ToList

        End Function

        ''' <summary>
        ''' Keeps unposted, manually added credit entries (flag "D") not added through TK whose date
        ''' range contains RetractDate. Entries flagged "N" or "A" are excluded.
        ''' </summary>
        Private Function GetEmployeeVacationsForCreditSheetRetract(ByVal Employee As Employee, ByVal RetractDate As Date) As List(Of EmployeeVacation)


            Return GetEmployeeVacations(Employee.ClusterCode, Employee.PropertyCode, Employee.EmployeeNumber) _
                .Where(Function(EV) If(EV.AddedBySystem = False _
                       AndAlso EV.Posted = False _
                       AndAlso EV.AdjustmentFlag = "D" _
                       AndAlso RetractDate >= EV.StartDate _
                       AndAlso RetractDate <= EV.EndDate _
                       And EV.AddedByTK = False, False)) _
                        .ToList

        End Function

#End Region

    End Class

End Namespace
