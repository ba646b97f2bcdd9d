' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiDictionary is a report's data dictionary: the relations its template declares. Data sources
' and variables join it with the members that use them.
Imports System.Xml.Linq

Namespace Stimulsoft.Report.Dictionary

    Partial Public Class StiDictionary

        Public ReadOnly Property Relations As New StiDataRelationsCollection

        ''' <summary>
        ''' Brings the dictionary in line with the data registered with the report. The stand-in reads
        ''' registered data by name when it renders, so the dictionary stays as its template declares it.
        ''' </summary>
        Public Sub Synchronize()
        End Sub

        ''' <summary>Reads the template's &lt;Dictionary&gt; element (absent: an empty dictionary).</summary>
        Friend Sub Load(ByVal element As XElement)
            Relations.Clear()
            If element Is Nothing Then Return
            Dim relationsElement As XElement = element.Element("Relations")
            If relationsElement Is Nothing Then Return
            For Each relation As XElement In relationsElement.Elements("Relation")
                Relations.Add(New StiDataRelation(If(CStr(relation.Attribute("Name")), "")))
            Next
        End Sub

    End Class

End Namespace
