Imports Stimulsoft.Report
Imports Stimulsoft.Report.Export
Imports Stimulsoft.Report.Dictionary
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.General
Imports Raldano.Daltedex.Enums
Imports Raldano.Daltedex.Business.Reports.Views.BuiltIn.Training
Imports System.Data.Entity

Namespace Daltedex.Business.Reports
    ''' <summary>
    ''' Builds the training course attendance report: it collects one row for each course session an
    ''' employee took, then hands the rows, the stored report layout and the filter setup to the
    ''' TrainingBase framework it overrides. GetTrainingCourseAttendance loads employees, grades and
    ''' occupations for the current ClusterCode and PropertyCode, merges them into employee details
    ''' narrowed by FilterView, and joins those with the employees' course records. Only sessions
    ''' whose calendar start date falls between FromDate and ToDate and whose Taken flag is set are
    ''' kept. The remaining overrides register the grouping, filter, date and variable options and
    ''' the titles that the report exposes.
    ''' </summary>
    Public Class TrainingCourseAttendanceReport
        Inherits TrainingBase

#Region "Constructor"
        Public Sub New(ByVal ConnectionString As String, ByVal Source As SourceEnum)
            MyBase.New(ConnectionString, Source)
        End Sub

#End Region

#Region "Functions"

        ''' <summary>
        ''' The report gets exactly one data source: the attendance list, as the only element of the
        ''' returned list.
        ''' </summary>
        Public Overrides Function getDatasource() As List(Of System.Collections.IEnumerable)
            Dim List As New List(Of System.Collections.IEnumerable)
            List.Add(GetTrainingCourseAttendance())

            Return List
        End Function

        Private Function GetTrainingCourseAttendance() As List(Of TrainingCourseAttendance)
            ' All three lookups are scoped to the same ClusterCode and PropertyCode, so the merged
            ' details come from a single cluster and property.
            Dim EmployeeDataList = ST.GetEmployees(ClusterCode, PropertyCode, True)
            Dim gardeList = ST.GetGrades(ClusterCode, PropertyCode)
            Dim occupationList = ST.GetOccupations(ClusterCode, PropertyCode)

            ' BaseData already carries grade and occupation names and is narrowed by FilterView,
            ' so it acts as the employee filter for the join below.
            Dim BaseData = FunctionsModule.GetTrainingEmployeeBasicDetails(EmployeeDataList, occupationList, gardeList, FilterView)
            ' The join is an inner join, so a course record whose employee is missing from
            ' BaseData gives no row. Both date bounds are inclusive: with FromDate 1 Jan and
            ' ToDate 31 Jan, a session starting on 31 Jan is kept. A Taken value of Nothing counts
            ' as not taken. Cost comes from the course calendar, so every attendee of one session
            ' carries that session's full cost.
            Dim TrainingEmployeeCourseQuery As IQueryable(Of TrainingCourseAttendance) = _
                From TrainingEmployeeCourse In FunctionsModule.GetTrainingEmployeeCourses(DataContext, ClusterCode, PropertyCode)
                    Join Employee In BaseData On
                    TrainingEmployeeCourse.EmployeeNumber Equals Employee.EmployeeNumber
                    Where TrainingEmployeeCourse.TRCourseCalendar.StartDate >= FromDate _
                        And TrainingEmployeeCourse.TRCourseCalendar.StartDate <= ToDate _
                        And (TrainingEmployeeCourse.Taken.HasValue AndAlso TrainingEmployeeCourse.Taken.Value)
                Select New TrainingCourseAttendance() With {
                    .ClusterCode = Employee.ClusterCode,
                    .PropertyCode = Employee.PropertyCode,
                    .EmployeeNumber = Employee.EmployeeNumber,
                    .EmployeeUnitID = Employee.EmployeeUnitID,
                    .EmployeeShortName = Employee.EmployeeShortName,
                    .EmployeeShortNameAlternate = Employee.EmployeeShortNameAlternate,
                    .EmployeeStandardName = Employee.EmployeeStandardName,
                    .EmployeeStandardNameAlternate = Employee.EmployeeStandardNameAlternate,
                    .EmployeeFullName = Employee.EmployeeFullName,
                    .EmployeeFullNameAlternate = Employee.EmployeeFullNameAlternate,
                    .GradeCode = Employee.GradeCode,
                    .GradeName = Employee.GradeName,
                    .GradeNameAlternate = Employee.GradeNameAlternate,
                    .OccupationCode = Employee.OccupationCode,
                    .OccupationName = Employee.OccupationName,
                    .OccupationNameAlternate = Employee.OccupationNameAlternate,
                    .CourseCode = TrainingEmployeeCourse.TRCourseCalendar.CourseCode,
                    .CourseName = TrainingEmployeeCourse.TRCourseCalendar.TRCours.CourseName,
                    .CourseNameAlternate = TrainingEmployeeCourse.TRCourseCalendar.TRCours.CourseNameAlternate,
                    .SubjectID = TrainingEmployeeCourse.TRCourseCalendar.TRCours.SubjectID,
                    .SubjectName = TrainingEmployeeCourse.TRCourseCalendar.TRCours.TRSubject.SubjectName,
                    .SubjectNameAlternate = TrainingEmployeeCourse.TRCourseCalendar.TRCours.TRSubject.SubjectNameAlternate,
                    .Attendance = TrainingEmployeeCourse.Attendance,
                    .StartDate = TrainingEmployeeCourse.TRCourseCalendar.StartDate,
                    .Cost = TrainingEmployeeCourse.TRCourseCalendar.Cost
                }
            ' The query runs here. The list is then passed to ApplyThreeLevelAdminUnitView and
            ' returned unchanged, so the report receives the rows as they stand after that call.
            Dim FinalData = TrainingEmployeeCourseQuery.ToList
            FunctionsModule.ApplyThreeLevelAdminUnitView(ST, ClusterCode, PropertyCode, FinalData)
            Return FinalData
        End Function

        ''' <summary>
        ''' Supplies the stored report layout as bytes, chosen by this report's enum value.
        ''' </summary>
        Public Overrides Function LoadReport() As Byte()
            Return Raldano.Daltedex.Reports.Functions.GetReprot(Raldano.Daltedex.Reports.ReportEnum.TrainingCourseAttendanceReportR)
        End Function

#Region "Constant Function"
        Public Overrides Sub RegisterGroupingOptions()
            ' The flags are combined with Or, so users can group by any of the three admin unit
            ' levels or by employee.
            RegisterGroupOptions(FilterCriteiraObj, GroupByOptions.AdminUnitFirstLevel Or GroupByOptions.AdminUnitSecondLevel Or GroupByOptions.AdminUnitThirdLevel Or GroupByOptions.Employee)
        End Sub

        ''' <summary>
        ''' Left empty because this report registers no general options; the sorting, sort group and
        ''' print hooks below are empty as well.
        ''' </summary>
        Public Overrides Sub RegisterOptions()
        End Sub

        Public Overrides Sub RegisterOtherOptions()
            ' Employee status is the only extra option this report offers.
            AddEmployeeStatusOption()
        End Sub
        Public Overrides Sub RegisterDateOptions()
            ' From and To are both enabled and may lie outside the current period.
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.From, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
            FilterCriteiraObj.DateSelectionList.Add(New FilterSelection(Of DateSelectionEnum)(DateSelectionEnum.To, Nothing, New ReportAttributes With {.AcceptDateOutsidePeriod = True, .Enable = True}))
        End Sub

        Public Overrides ReadOnly Property ReportMainTitle() As String
            Get
                ' The main title is built from this report's enum value, with the from and to
                ' dates as its detail part.
                Return CStr(GetReportMainTitle(Raldano.Daltedex.Reports.ReportEnum.TrainingCourseAttendanceReport, MainTitleDetailPartEnum.FromToDate))
            End Get
        End Property


        Public Overrides ReadOnly Property ReportSubTitle1() As String
            Get
                ' This report has no first subtitle.
                Return Nothing
            End Get
        End Property

        Public Overrides Sub RegisterSortingOptions()
        End Sub

        Public Overrides Sub RegisterSortGroupOptions()
        End Sub

        Public Overrides Sub RegisterMultiSelectionOptions()
            ' Selections can be narrowed by employees, employee types, admin units and
            ' occupations.
            Helper.RegisterMultiSelectionOptions(FilterCriteiraObj, MultiSelectionArrays.Employees Or MultiSelectionArrays.EmployeeTypes Or MultiSelectionArrays.AdminUnits Or MultiSelectionArrays.Occupations)
        End Sub

        Public Overrides ReadOnly Property ValidFilters() As Boolean
            Get
                ' The filters are invalid when any of ClusterCode, PropertyCode or SessionID is
                ' Nothing or empty.
                If String.IsNullOrEmpty(ClusterCode) OrElse String.IsNullOrEmpty(PropertyCode) OrElse String.IsNullOrEmpty(SessionID) Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterVariables()
            ' Registers the variables for alternate names, employee name mode and group-by.
            AddDisplayAlternateNamesVariable()
            AddEmployeeNamesModeVariable()
            AddGroupByVariable()
        End Sub

        Public Overrides ReadOnly Property LoadMasterPage() As Boolean
            Get
                ' The report is always rendered with the master page.
                Return True
            End Get
        End Property

        Public Overrides Sub RegisterPrintOptions()
        End Sub

#End Region

#End Region
    End Class
End Namespace
