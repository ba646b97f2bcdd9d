' Holds one manning breakdown row as plain properties: cluster and property keys, then grade,
' group, record and detail code/name pairs, and a numeric amount.
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports.ReportViews

    Public Class ManningBreakdownView

        Public Property ClusterCode() As String
        Public Property PropertyCode() As String

        Public Property GradeCode As String
        Public Property GradeName As String
        Public Property GroupCode As String
        Public Property GroupName As String
        Public Property RecordCode As String
        Public Property RecordName As String

        Public Property DetailCode As String
        Public Property DetailName As String

        ''' <summary>
        ''' Integer is Int32, so an unset amount reads as 0.
        ''' </summary>
        Public Property Amount As Integer
    End Class
End Namespace
