' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiWebViewer is a web control that shows the report it is given as plain HTML.
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Stimulsoft.Report.Web

    Public Class StiWebViewer
        Inherits WebControl

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Property Report As Global.Stimulsoft.Report.StiReport

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            StiReportHtml.Write(writer, Report)
        End Sub

    End Class

End Namespace
