' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/EmployeeProfileEducationView.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.ReportViews


''' <summary>
''' Several rows may share one employee number; DegreeYear reads 0 when unset.
''' </summary>
Public Class EmployeeProfileEducationView

#Region "Properties"

    Public Property ClusterCode As String

    Public Property PropertyCode As String

    Public Property EmployeeNumber As String

    Public Property DegreeYear As Integer

    Public Property Institute As String

    Public Property Specialty As String

    Public Property DegreeName As String

#End Region

End Class


End Namespace
