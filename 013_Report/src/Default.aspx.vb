' Hosts a web report designer that always opens the embedded AR3 report template. The designer's
' menu, dictionary and toolbar options are set in OnPreInit, before page initialization. Page_Load
' starts the designer, and its GetReport, SaveReport and PreviewReport events are handled here.
' Saved reports are written as .mrt files, and only inside a fixed base folder.
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Web
Imports System.Data
Imports System.IO

Public Class Designer
    Inherits System.Web.UI.Page


    Protected Overrides Sub OnPreInit(ByVal e As EventArgs)
        ' The options are set before MyBase.OnPreInit so they are in place before the page and its
        ' controls initialize; they are assigned through the options type, not through this page
        ' instance.
        ApplyDefualtDesignerLayout()
        MyBase.OnPreInit(e)
    End Sub


    Private Sub Page_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.StiWebDesigner1.Design()

    End Sub

    Private Sub StiWebDesigner1_SaveReport1(sender As Object, e As StiWebDesigner.StiSaveReportEventArgs) Handles StiWebDesigner1.SaveReport

        Dim reportName As String = e.Report.ReportFile

        Dim baseFolder As String = Path.GetFullPath("D:\RendaLio\GarmeTia\Dev\")
        ' The report's file name plus ".mrt" is resolved against the base folder; for example
        ' "Sales" becomes Sales.mrt in that folder, while "..\Sales" resolves to its parent, fails
        ' the prefix test below, and the handler returns without saving.
        Dim targetPath As String = Path.GetFullPath(baseFolder & reportName & ".mrt")
        If Not targetPath.StartsWith(baseFolder, StringComparison.OrdinalIgnoreCase) Then
            Return
        End If

        e.Report.Save(targetPath)

    End Sub


    Private Sub StiWebDesigner_GetReport(sender As Object, e As StiWebDesigner.StiGetReportEventArgs) Handles StiWebDesigner1.GetReport

        Dim rep As StiReport = GetDefualtReport()
        Dim rels As New List(Of Dictionary.StiDataRelation)
        Dim removeRels = rep.Dictionary.Relations.ToList
        rep.Dictionary.Synchronize()
        rep.Dictionary.Synchronize()
        ' Each GetReport request receives a newly built, compiled copy of the resource template,
        ' never a file written by SaveReport.
        e.Report = rep
    End Sub
    Private Sub StiWebDesigner_PreviewReport(sender As Object, e As StiWebDesigner.StiPreviewReportEventArgs) Handles StiWebDesigner1.PreviewReport
        Dim ds As New DataSet
        ' The preview gets a new, empty DataSet on every request.
        e.PreviewDataSet = ds
    End Sub
    Private Sub ApplyDefualtDesignerLayout()
        Web.StiWebDesignerOptions.MainMenu.ShowOpenReportFromGoogleDocs = False
        Web.StiWebDesignerOptions.MainMenu.ShowOpenReport = False
        Web.StiWebDesignerOptions.MainMenu.ShowNew = False
        Web.StiWebDesignerOptions.MainMenu.ShowExitButton = False
        Web.StiWebDesignerOptions.MainMenu.ShowClose = False
        Web.StiWebDesignerOptions.MainMenu.ShowSaveAsToGoogleDocs = False
        Web.StiWebDesignerOptions.MainMenu.ShowSaveAs = False
        Web.StiWebDesignerOptions.Dictionary.AllowModifyDataSources = False
        Web.StiWebDesignerOptions.Dictionary.AllowModifyConnections = False
        Web.StiWebDesignerOptions.Dictionary.ShowActionsMenu = False
        Web.StiWebDesignerOptions.Dictionary.ShowTestConnectionButton = False
        Web.StiWebDesignerOptions.Toolbar.ShowAboutButton = False
        Web.StiWebDesignerOptions.Toolbar.ShowCodeTab = False
        Web.StiWebDesignerOptions.Toolbar.ShowSelectLanguage = False
        Web.StiWebDesignerOptions.SendSavedReportToClient = True
        Web.StiWebDesignerOptions.Appearance.ShowSaveFileDialog = True
        Web.StiWebDesignerOptions.Appearance.ShowFormsHelp = False

    End Sub
    Private Function GetDefualtReport() As StiReport
        Dim rep As New StiReport
        rep.CacheAllData = True
        rep.Load(My.Resources.AR3)
        rep.Compile()
        Return rep
    End Function

End Class
