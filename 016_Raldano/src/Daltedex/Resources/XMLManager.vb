' Loads XML files into LINQ to XML documents and looks up one attribute value on the element whose
' key attribute matches a given key. The loaded document's elements are the input the lookup
' expects.
Option Strict On
Option Explicit On

Namespace Daltedex.Resources
	Public Class XMLManager

		Public Shared Function GetXMLDocument(ByVal XMLPathParameter As String) As XDocument
			Dim readerSettings As New System.Xml.XmlReaderSettings()
			' DTDs are parsed rather than rejected, but with no resolver set, external entities
			' and DTD files are not fetched.
			readerSettings.DtdProcessing = System.Xml.DtdProcessing.Parse
			readerSettings.XmlResolver = Nothing
			readerSettings.IgnoreWhitespace = True
			Using reader As System.Xml.XmlReader = System.Xml.XmlReader.Create(XMLPathParameter, readerSettings)
				Return XDocument.Load(reader)
			End Using
		End Function

		Public Shared Function GetXMLAttribute(ByVal XElements As IEnumerable(Of XElement), ByVal AttributeName As String, ByVal KeyAttributeName As String, ByVal Key As String) As Object
			Dim AttributeObj As Object = Nothing

			' The lookup yields Nothing when no element matches and throws when several do.
			' Elements lacking the key attribute convert to Nothing and never match, and a
			' matching element must carry AttributeName.
			AttributeObj = (From x In XElements
					  Where CStr(x.Attribute(KeyAttributeName)) = Key
					  Select x.Attribute(AttributeName).Value).SingleOrDefault

			Return AttributeObj
		End Function
	End Class

End Namespace
