Imports System.Collections.Specialized
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Web.UI
Imports System.Web.UI.HtmlControls
Imports Stimulsoft.Report
Imports Stimulsoft.Report.Web
Imports Xunit

' The site's pages (Designer, Viewer) driven the way ASP.NET drives them: their controls set,
' then the page and control events raised. The save tests change the working folder, which the
' designer's save path is relative to under Mono; Dispose puts it back.
Public Class ReportPagesTests
    Implements IDisposable

    ''' <summary>
    ''' The working folder is read when the instance is made, before the constructor changes it, so
    ''' Dispose can put it back.
    ''' </summary>
    Private ReadOnly _previousDirectory As String = Environment.CurrentDirectory
    ''' <summary>
    ''' Each test gets its own folder under the temp path, so files written by one save test never
    ''' show up in another.
    ''' </summary>
    Private ReadOnly _root As String = Path.Combine(Path.GetTempPath(), "Report.Tests." & Guid.NewGuid().ToString("N"))

    Public Sub New()
        ' Everything written relative to the site folder, or one level above it, stays under
        ' _root, where the climb-out test looks.
        Directory.CreateDirectory(Path.Combine(_root, "site"))
        Environment.CurrentDirectory = Path.Combine(_root, "site")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = _previousDirectory
        Directory.Delete(_root, True)
    End Sub

    Private Shared Function AR3() As Byte()
        Return CType(New ResourceManager("Report.Resources", GetType(Designer).Assembly).GetObject("AR3"), Byte())
    End Function

    Private Shared Sub SetControl(page As Page, name As String, control As Control)
        ' GetProperty returns Nothing for an unknown name, so a misspelt control name makes
        ' SetValue throw NullReferenceException.
        page.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(page, control)
    End Sub

    Private Shared Sub Raise(target As Object, method As String)
        Dim info As MethodInfo = Nothing
        Dim type As Type = target.GetType()
        ' Searches the type, then each base type in turn, for a non-public instance method with
        ' this name that takes one EventArgs. If no type has one, type becomes Nothing and the
        ' next GetMethod call throws.
        Do While info Is Nothing
            info = type.GetMethod(method, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {GetType(EventArgs)}, Nothing)
            type = type.BaseType
        Loop
        info.Invoke(target, {EventArgs.Empty})
    End Sub

    ''' <summary>A designer page as on a request: PreInit, then Load (which calls Design).</summary>
    Private Shared Function OpenDesigner() As StiWebDesigner
        Dim page As New Designer()
        Dim webDesigner As New StiWebDesigner() With {.ID = "StiWebDesigner1"}
        page.Controls.Add(webDesigner)
        SetControl(page, "StiWebDesigner1", webDesigner)
        ' PreInit is raised before Load, the order ASP.NET uses on a request.
        Raise(page, "OnPreInit")
        Raise(page, "OnLoad")
        Return webDesigner
    End Function

    ''' <summary>The designer's Save button posted back with the given file name.</summary>
    Private Shared Sub PostSave(webDesigner As StiWebDesigner, reportFile As String)
        ' The form is keyed by the control's UniqueID: its own entry carries the save command, and
        ' UniqueID & "$ReportFile" carries the file name.
        Dim form As New NameValueCollection From {
            {webDesigner.UniqueID, StiWebDesigner.SaveCommand},
            {webDesigner.UniqueID & "$ReportFile", reportFile}}
        ' LoadPostData reads the command and name first, then RaisePostBackEvent acts on them, as
        ' on a real postback.
        CType(webDesigner, IPostBackDataHandler).LoadPostData(webDesigner.UniqueID, form)
        CType(webDesigner, IPostBackEventHandler).RaisePostBackEvent(Nothing)
    End Sub

    <Fact>
    Public Sub Designer_GetReport_hands_back_the_AR3_report_compiled()
        Dim report As StiReport = OpenDesigner().Report

        Assert.Equal("AR3", report.ReportName)
        Assert.True(report.IsCompiled)
        Assert.True(report.CacheAllData)
    End Sub

    <Fact>
    Public Sub Designer_SaveReport_writes_name_mrt_in_the_folder()
        Dim webDesigner As StiWebDesigner = OpenDesigner()

        PostSave(webDesigner, "Sales")

        ' GetFullPath resolves the expected path against the working folder the constructor set.
        ' The saved bytes must equal the AR3 resource, the report the designer loaded.
        Dim saved As String = Path.GetFullPath("D:\RendaLio\GarmeTia\Dev\") & "Sales.mrt"
        Assert.Equal(AR3(), File.ReadAllBytes(saved))
    End Sub

    <Fact>
    Public Sub Designer_SaveReport_skips_a_name_that_climbs_out_of_the_folder()
        Dim webDesigner As StiWebDesigner = OpenDesigner()

        ' The name climbs above the folder; no file anywhere under _root, including above site,
        ' shows the save was skipped.
        PostSave(webDesigner, "/../Sales")

        Assert.Empty(Directory.GetFiles(_root, "*", SearchOption.AllDirectories))
    End Sub

    <Fact>
    Public Sub Viewer_load_gives_RV_the_AR3_report()
        Dim page As New Viewer()
        Dim form As New HtmlForm()
        Dim rv As New StiWebViewer()
        SetControl(page, "form1", form)
        SetControl(page, "RV", rv)

        ' Only the form's Load is raised, not the page's; that alone must give RV the compiled AR3
        ' report.
        Raise(form, "OnLoad")

        Assert.Equal("AR3", rv.Report.ReportName)
        Assert.True(rv.Report.IsCompiled)
    End Sub

End Class
