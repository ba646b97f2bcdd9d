Imports System.IO
Imports Xunit
Imports Raldano.Daltedex.Resources

Public Class XMLManagerTests

    Private Shared Function LoadRecords() As IEnumerable(Of XElement)
        ' GetTempFileName creates an empty file, which WriteAllText then overwrites with the XML.
        Dim Path = IO.Path.GetTempFileName()
        File.WriteAllText(Path, "<Menus>" & vbCrLf &
                                "  <Module Index=""1"" Name=""Employees"">" & vbCrLf &
                                "    <Menu Index=""2"" Name=""Vacations"" />" & vbCrLf &
                                "    <Menu Index=""3"" Name=""Once"" />" & vbCrLf &
                                "    <Menu Index=""3"" Name=""Twice"" />" & vbCrLf &
                                "  </Module>" & vbCrLf &
                                "</Menus>")
        Try
            ' ToList reads every element before Finally deletes the file. Descendants holds the
            ' Module element as well as the Menu elements.
            Return XMLManager.GetXMLDocument(Path).Descendants().ToList()
        Finally
            File.Delete(Path)
        End Try
    End Function

    <Fact>
    Public Sub GetXMLAttribute_ReadsTheAttributeOfTheElementWithTheKey()
        Dim Records = LoadRecords()
        Assert.Equal("Vacations", XMLManager.GetXMLAttribute(Records, "Name", "Index", "2"))
        ' No element has Index 9, so the lookup gives Nothing rather than throwing.
        Assert.Null(XMLManager.GetXMLAttribute(Records, "Name", "Index", "9"))
    End Sub

    <Fact>
    Public Sub GetXMLAttribute_KeyOnTwoElementsThrows()
        Dim Records = LoadRecords()
        ' Two Menu elements share Index 3, so the lookup throws instead of picking one of them.
        Assert.Throws(Of InvalidOperationException)(Function() XMLManager.GetXMLAttribute(Records, "Name", "Index", "3"))
    End Sub

End Class
