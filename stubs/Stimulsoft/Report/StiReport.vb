' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiReport holds a report template: Load keeps the template bytes and reads the report's name and
' its dictionary from them, Compile marks the report ready to render, Save writes the bytes back.
' The template is plain XML:
'   <StiReport Name="..."><Dictionary><Relations><Relation Name="..." /></Relations></Dictionary></StiReport>
' Pages, bands, components and registered data are added with the members that use them.
Imports System.IO
Imports System.Xml.Linq

Namespace Stimulsoft.Report

    Partial Public Class StiReport

        Private _template As Byte()

        Public Sub New()
            Dictionary = New Global.Stimulsoft.Report.Dictionary.StiDictionary()
        End Sub

        ''' <summary>Name of the report as its template gives it.</summary>
        Public Property ReportName As String = ""

        ''' <summary>Path of the report's file; the designer sets it from the name the user saves under.</summary>
        Public Property ReportFile As String = ""

        ''' <summary>Kept as given; data is cached once data sources can be registered.</summary>
        Public Property CacheAllData As Boolean

        Public ReadOnly Property Dictionary As Global.Stimulsoft.Report.Dictionary.StiDictionary

        ''' <summary>True after Compile, until another template is loaded.</summary>
        Public ReadOnly Property IsCompiled As Boolean

        ''' <summary>Loads a template: keeps its bytes and reads the report's name and dictionary.</summary>
        Public Sub Load(ByVal bytes As Byte())
            If bytes Is Nothing Then Throw New ArgumentNullException(NameOf(bytes))
            Dim root As XElement
            Using stream As New MemoryStream(bytes)
                root = XDocument.Load(stream).Root
            End Using
            If root.Name.LocalName <> "StiReport" Then
                Throw New InvalidDataException("Not a report template: the root element is <" & root.Name.LocalName & ">.")
            End If
            _template = CType(bytes.Clone(), Byte())
            _ReportName = If(CStr(root.Attribute("Name")), "")
            Dictionary.Load(root.Element("Dictionary"))
            _IsCompiled = False
        End Sub

        ''' <summary>Makes the report ready to render (a report with no template loaded is an empty one).</summary>
        Public Sub Compile()
            _IsCompiled = True
        End Sub

        ''' <summary>Writes the template bytes to the given file.</summary>
        Public Sub Save(ByVal path As String)
            If _template Is Nothing Then Throw New InvalidOperationException("No report template has been loaded.")
            File.WriteAllBytes(path, _template)
        End Sub

        ''' <summary>The template bytes as loaded (a copy), for the web controls.</summary>
        Friend Function GetTemplate() As Byte()
            If _template Is Nothing Then Return New Byte() {}
            Return CType(_template.Clone(), Byte())
        End Function

    End Class

End Namespace
