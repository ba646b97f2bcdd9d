' Holds property and nationality head counts as a narrower shape with no employee, month or unit
' fields.
Imports Raldano.Daltedex.Base

Namespace Daltedex.Business.Reports.ReportViews

    Public Class HeadCountByPropertyView

        Public Property ClusterCode() As String
        Public Property PropertyCode() As String
        Public Property PropertyName As String
        Public Property NationalityCode As String
        Public Property NationalityName As String
        Public Property NationalityCount As Int32

    End Class
End Namespace
