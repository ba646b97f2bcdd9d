' Data methods of the Daltedex training reports: the
' property's course calendar, and the units' training targets against the courses their employees took.
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.Reports

Partial Public Class TrainingCourseReport
    ''' <summary>The property's scheduled courses (its course calendar), in start date order.</summary>
    Private Function GetTrainingCourses() As List(Of TRCourseCalendar)
        Return GetTRCourseCalender(ClusterCode, PropertyCode).OrderBy(Function(C) C.StartDate).ThenBy(Function(C) C.CourseCalendarID).ToList()
    End Function
End Class

Partial Public Class TrainingTargetDescrepancyReport
    ''' <summary>
    ''' One row per unit target: the unit's employees in the filter, the target (courses per employee
    ''' times the employees), the courses those employees took that started in the target's year, and
    ''' the discrepancy (target less taken).
    ''' </summary>
    Private Function GetTrainingTargetDescrepancies() As List(Of Object)
        Dim Employees = FilterView.ToList()
        Dim Taken = DataContext.Set(Of TREmployeeCours)().Include("TRCourseCalendar").
            Where(Function(C) C.ClusterCode = ClusterCode AndAlso C.PropertyCode = PropertyCode AndAlso C.Taken = True).ToList()
        Dim Rows As New List(Of Object)
        For Each T In GetTrainingTargets(ClusterCode, PropertyCode).ToList().OrderBy(Function(X) X.TargetYear).ThenBy(Function(X) X.UnitID)
            Dim Target = T
            Dim UnitEmployees = Employees.Where(Function(E) E.UnitID = Target.UnitID).Select(Function(E) E.EmployeeNumber).ToList()
            Dim TargetCourses = If(T.TargetPerEmployee, 0) * UnitEmployees.Count
            Dim TakenCourses = Taken.Where(Function(C) UnitEmployees.Contains(C.EmployeeNumber) AndAlso C.TRCourseCalendar IsNot Nothing AndAlso C.TRCourseCalendar.StartDate.Year = Target.TargetYear).Count()
            Rows.Add(New With {.ClusterCode = T.ClusterCode, .PropertyCode = T.PropertyCode, .UnitID = T.UnitID, .TargetYear = T.TargetYear,
                               .TargetPerEmployee = T.TargetPerEmployee, .Employees = UnitEmployees.Count, .Target = TargetCourses,
                               .Taken = TakenCourses, .Discrepancy = TargetCourses - TakenCourses})
        Next
        Return Rows
    End Function
End Class

End Namespace
