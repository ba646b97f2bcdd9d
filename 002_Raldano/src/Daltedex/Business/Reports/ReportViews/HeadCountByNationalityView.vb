' Holds one row of head-count-by-nationality report data as plain auto-properties with no logic,
' combining property, nationality, pay month and employee fields with a unit and three levels of
' unit grouping.
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports.ReportViews

    Public Class HeadCountByNationalityView

        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property PropertyName As String

        Public Property NationalityCode As String
        Public Property NationalityName As String
        Public Property PayMonth As String
        ''' <summary>
        ''' A non-nullable Int32, so a row that never sets it reports 0 rather than Nothing.
        ''' </summary>
        Public Property NationalityCount As Int32
        Public Property Terminated As Boolean

        Public Property EmployeeNumber As String

        Public Property UnitID As Int32
        Public Property UnitCode As String
        Public Property UnitName As String

        ''' <summary>
        ''' The order and parent values are Nullable, so an unset value stays Nothing instead of
        ''' defaulting to 0.
        ''' </summary>
        Public Property RecordOrder As Int32?
        Public Property ParentUnitID As Int32?

        ''' <summary>
        ''' Each level repeats the same code, name and nullable order trio.
        ''' </summary>
        Public Property Level1UnitCode As String
        Public Property Level1UnitName As String
        Public Property Level1RecordOrder As Int32?
        Public Property Level2UnitCode As String
        Public Property Level2UnitName As String
        Public Property Level2RecordOrder As Int32?
        Public Property Level3UnitCode As String
        Public Property Level3UnitName As String
        Public Property Level3RecordOrder As Int32?


    End Class
End Namespace
