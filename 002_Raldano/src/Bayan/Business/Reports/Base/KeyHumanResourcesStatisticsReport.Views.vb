' Bayan copy of the Daltedex report file Daltedex/Business/Reports/KeyHumanResourcesStatisticsReport.Views.vb (the views of the report's data access layer), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports

    Partial Public Class KeyHumanResourcesStatisticsReport

#Region "Data Access Layer"

#Region "Views"

        ''' <summary>
        ''' The classes below are plain property holders for rows that the report's queries project
        ''' into. They contain no logic. GradesView pairs a grade code with its name within one
        ''' cluster and property.
        ''' </summary>
        Public Class GradesView
            Public Property ClusterCode As String

            Public Property PropertyCode As String
            Public Property GradeCode As String
            Public Property GradeName As String
        End Class
        ''' <summary>
        ''' One row holds an employee's vacation days for a grade and pay month, with Decimal
        ''' allowing part days.
        ''' </summary>
        Public Class EmployeeVacationView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property EmployeeNumber As String
            Public Property GradeCode As String
            Public Property PayMonth As String
            Public Property VacationDays As Decimal
        End Class
        ''' <summary>
        ''' Carries only a single string Key for each row.
        ''' </summary>
        Public Class PreviousYearEmployeeView
            Public Property Key As String
        End Class
        ''' <summary>
        ''' Links a pay month to its last date within a cluster and property.
        ''' </summary>
        Public Class PayrollMonthView
            Public Property ClusterCode As String
            Public Property PropertyCode As String
            Public Property PayMonth As String
            Public Property LastDate As Date
        End Class

#End Region

#End Region

    End Class

End Namespace
