' On each form load, it loads the embedded AR3 report, compiles it and assigns it to RV.
Imports Stimulsoft.Report.Web
Imports Stimulsoft.Report

Public Class Viewer
    Inherits System.Web.UI.Page


    Private Sub form1_Load(sender As Object, e As EventArgs) Handles form1.Load
        Dim rep As New StiReport
        rep.Load(My.Resources.AR3)
        rep.Compile()
        RV.Report = rep
    End Sub


End Class
