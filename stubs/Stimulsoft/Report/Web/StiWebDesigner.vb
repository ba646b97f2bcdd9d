' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiWebDesigner is a web control that shows the report its page hands it (GetReport, raised by
' Design) as plain HTML: the report's template, a file-name box when
' StiWebDesignerOptions.Appearance.ShowSaveFileDialog is set, and Save and Preview buttons. On
' postback Save sets the report's ReportFile from the box and raises SaveReport; Preview raises
' PreviewReport and shows the report below the buttons.
Imports System.Collections.Specialized
Imports System.Text
Imports System.Web.UI
Imports System.Web.UI.WebControls

Namespace Stimulsoft.Report.Web

    ''' <summary>
    ''' Draws the designed report as plain HTML, unlike the Stimulsoft designer, which runs an
    ''' interactive designer in the browser: the report's name, its template text, an optional
    ''' file-name box and Save and Preview submit buttons posted under the control's UniqueID.
    ''' Design must run first so that GetReport supplies the report. On postback, LoadPostData reads
    ''' the pressed button and the file name and asks the page to raise the event.
    ''' RaisePostBackEvent then raises SaveReport or PreviewReport, and does nothing while no report
    ''' is held.
    ''' </summary>
    Public Class StiWebDesigner
        Inherits WebControl
        Implements IPostBackDataHandler, IPostBackEventHandler

        Public Const SaveCommand As String = "Save"
        Public Const PreviewCommand As String = "Preview"

        Private _postedCommand As String
        Private _postedReportFile As String
        Private _preview As Global.Stimulsoft.Report.StiReport

        Public Sub New()
            MyBase.New(HtmlTextWriterTag.Div)
        End Sub

        Public Event GetReport As EventHandler(Of StiGetReportEventArgs)
        Public Event SaveReport As EventHandler(Of StiSaveReportEventArgs)
        Public Event PreviewReport As EventHandler(Of StiPreviewReportEventArgs)

        ''' <summary>The report being designed, as the page handed it in GetReport.</summary>
        Public ReadOnly Property Report As Global.Stimulsoft.Report.StiReport

        ''' <summary>Asks the page for the report to design (GetReport) and holds it.</summary>
        Public Sub Design()
            Dim args As New StiGetReportEventArgs()
            RaiseEvent GetReport(Me, args)
            _Report = args.Report
        End Sub

        Private ReadOnly Property ReportFileKey As String
            Get
                Return UniqueID & IdSeparator & "ReportFile"
            End Get
        End Property

        Private Function LoadPostData(ByVal postDataKey As String, ByVal postCollection As NameValueCollection) As Boolean Implements IPostBackDataHandler.LoadPostData
            _postedCommand = postCollection(postDataKey)
            _postedReportFile = postCollection(ReportFileKey)
            If Not String.IsNullOrEmpty(_postedCommand) AndAlso Page IsNot Nothing Then Page.RegisterRequiresRaiseEvent(Me)
            Return False
        End Function

        Private Sub RaisePostDataChangedEvent() Implements IPostBackDataHandler.RaisePostDataChangedEvent
        End Sub

        Private Sub RaisePostBackEvent(ByVal eventArgument As String) Implements IPostBackEventHandler.RaisePostBackEvent
            Dim command As String = If(String.IsNullOrEmpty(eventArgument), _postedCommand, eventArgument)
            If Report Is Nothing Then Return
            Select Case command
                Case SaveCommand
                    If StiWebDesignerOptions.Appearance.ShowSaveFileDialog AndAlso Not String.IsNullOrEmpty(_postedReportFile) Then
                        Report.ReportFile = _postedReportFile
                    End If
                    RaiseEvent SaveReport(Me, New StiSaveReportEventArgs(Report))
                Case PreviewCommand
                    Dim args As New StiPreviewReportEventArgs(Report)
                    RaiseEvent PreviewReport(Me, args)
                    _preview = args.Report
            End Select
        End Sub

        Protected Overrides Sub RenderContents(ByVal writer As HtmlTextWriter)
            StiReportHtml.Write(writer, Report)
            If Report Is Nothing Then Return

            writer.AddAttribute(HtmlTextWriterAttribute.Class, "sti-template")
            writer.RenderBeginTag(HtmlTextWriterTag.Pre)
            writer.WriteEncodedText(Encoding.UTF8.GetString(Report.GetTemplate()))
            writer.RenderEndTag()

            If StiWebDesignerOptions.Appearance.ShowSaveFileDialog Then
                writer.RenderBeginTag(HtmlTextWriterTag.Label)
                writer.WriteEncodedText("File name ")
                writer.AddAttribute(HtmlTextWriterAttribute.Type, "text")
                writer.AddAttribute(HtmlTextWriterAttribute.Name, ReportFileKey)
                writer.AddAttribute(HtmlTextWriterAttribute.Value, If(String.IsNullOrEmpty(Report.ReportFile), Report.ReportName, Report.ReportFile))
                writer.RenderBeginTag(HtmlTextWriterTag.Input)
                writer.RenderEndTag()
                writer.RenderEndTag()
            End If
            For Each command As String In {SaveCommand, PreviewCommand}
                writer.AddAttribute(HtmlTextWriterAttribute.Type, "submit")
                writer.AddAttribute(HtmlTextWriterAttribute.Name, UniqueID)
                writer.AddAttribute(HtmlTextWriterAttribute.Value, command)
                writer.RenderBeginTag(HtmlTextWriterTag.Input)
                writer.RenderEndTag()
            Next

            If _preview IsNot Nothing Then
                writer.AddAttribute(HtmlTextWriterAttribute.Class, "sti-preview")
                writer.RenderBeginTag(HtmlTextWriterTag.Div)
                StiReportHtml.Write(writer, _preview)
                writer.RenderEndTag()
            End If
        End Sub

        Public Class StiGetReportEventArgs
            Inherits EventArgs

            ''' <summary>The report to design; the page's handler sets it.</summary>
            Public Property Report As Global.Stimulsoft.Report.StiReport
        End Class

        Public Class StiSaveReportEventArgs
            Inherits EventArgs

            Public Sub New(ByVal report As Global.Stimulsoft.Report.StiReport)
                Me.Report = report
            End Sub

            Public ReadOnly Property Report As Global.Stimulsoft.Report.StiReport
        End Class

        Public Class StiPreviewReportEventArgs
            Inherits EventArgs

            Public Sub New(ByVal report As Global.Stimulsoft.Report.StiReport)
                Me.Report = report
            End Sub

            Public ReadOnly Property Report As Global.Stimulsoft.Report.StiReport

            ''' <summary>Data the page supplies for the preview; kept as given.</summary>
            Public Property PreviewDataSet As DataSet
        End Class

    End Class

End Namespace
