' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' Writes a report as plain HTML for the web viewer and the designer's preview: for now its name,
' since the stand-in holds no pages yet; pages and their components render here once they exist.
Imports System.Web.UI

Namespace Stimulsoft.Report.Web

    Friend Module StiReportHtml

        Friend Sub Write(ByVal writer As HtmlTextWriter, ByVal report As Global.Stimulsoft.Report.StiReport)
            writer.AddAttribute(HtmlTextWriterAttribute.Class, "sti-report")
            writer.RenderBeginTag(HtmlTextWriterTag.Div)
            If report Is Nothing Then
                writer.WriteEncodedText("No report.")
            Else
                writer.RenderBeginTag(HtmlTextWriterTag.H2)
                writer.WriteEncodedText("Report " & report.ReportName)
                writer.RenderEndTag()
            End If
            writer.RenderEndTag()
        End Sub

    End Module

End Namespace
