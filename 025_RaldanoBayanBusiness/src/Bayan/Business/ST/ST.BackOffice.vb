Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
Imports Raldano.Bayan.Interfaces.ST

Namespace Bayan.Business.ST

    Partial Public Class ST

#Region "Back Office"

        ''' <summary>
        ''' One TCode per T-code of the property's back-office setup, with its source, valued from
        ''' the given XML (&lt;TValues&gt;&lt;TCode Name="..."&gt;value&lt;/TCode&gt;...&lt;/TValues&gt;).
        ''' A T-code the XML does not hold gets Nothing. (As the Daltedex line's ST.)
        ''' </summary>
        Public Function GetTCodesFromXML(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal TValuesXML As String) As List(Of TCode) Implements IST.GetTCodesFromXML
            Dim Values As Dictionary(Of String, String) = ReadTValues(TValuesXML)
            Dim Sources As List(Of BOTCodeSource) = Records(Of BOTCodeSource)().Where(Function(S) S.ClusterCode = ClusterCode).ToList
            Dim TCodes As New List(Of TCode)
            For Each Setup As BOTCodeSetup In Records(Of BOTCodeSetup)().Where(Function(S) S.ClusterCode = ClusterCode AndAlso S.PropertyCode = PropertyCode).OrderBy(Function(S) S.TCode).ToList
                Dim Source As BOTCodeSource = Sources.FirstOrDefault(Function(S) Setup.TCodeSourceID.HasValue AndAlso S.TCodeSourceID = Setup.TCodeSourceID.Value)
                Dim Value As String = Nothing
                Values.TryGetValue(Setup.TCode, Value)
                TCodes.Add(New TCode With {.TCodeName = Setup.TCode,
                                           .TCodeValue = Value,
                                           .TCodeSourceID = Setup.TCodeSourceID,
                                           .TCodeSourceName = If(Source Is Nothing, Nothing, Source.TCodeSourceName),
                                           .TCodeSourceNameALternate = If(Source Is Nothing, Nothing, Source.TCodeSourceNameAlternate),
                                           .SetupLevelNumber = Setup.AdminUnitLevelNumber,
                                           .DefaultFund = Setup.DefaultFund,
                                           .DefaultProject = Setup.DefaultProject})
            Next
            Return TCodes
        End Function

        ''' <summary>
        ''' The XML form of the T-code values that GetTCodesFromXML reads.
        ''' </summary>
        Public Function GetXMLFromTCodes(ByVal ClusterCode As String, ByVal TCodeValues As List(Of TCode)) As String Implements IST.GetXMLFromTCodes
            Dim Root As New XElement("TValues")
            For Each Code As TCode In If(TCodeValues, New List(Of TCode))
                Root.Add(New XElement("TCode", New XAttribute("Name", If(Code.TCodeName, String.Empty)), If(Code.TCodeValue, String.Empty)))
            Next
            Return Root.ToString(SaveOptions.DisableFormatting)
        End Function

        ''' <summary>
        ''' The T-code names and values that a TValues XML holds, in its order.
        ''' </summary>
        Friend Shared Function ReadTValues(ByVal TValuesXML As String) As Dictionary(Of String, String)
            Dim Values As New Dictionary(Of String, String)
            If Not String.IsNullOrWhiteSpace(TValuesXML) Then
                For Each Element As XElement In XElement.Parse(TValuesXML).Elements("TCode")
                    Dim Name As String = CStr(Element.Attribute("Name"))
                    If Name IsNot Nothing AndAlso Not Values.ContainsKey(Name) Then Values.Add(Name, Element.Value)
                Next
            End If
            Return Values
        End Function

#End Region

#Region "Voucher views"

        ''' <summary>
        ''' The admin units of all properties, loaded, so that the detailed voucher view (PR.BOVoucher) can
        ''' pick them by code and parent code.
        ''' </summary>
        Public ReadOnly Property AdminUnits As IQueryable(Of AdminUnit)
            Get
                Return Records(Of AdminUnit)().ToList.AsQueryable
            End Get
        End Property

        ''' <summary>
        ''' The basic details of an employee; Nothing when the property has no employee of that number.
        ''' </summary>
        Public Function GetBasicDetails(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails
            Dim Employee As Employee = Records(Of Employee)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber)
            Return If(Employee Is Nothing, Nothing, New Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails(Employee))
        End Function

#End Region

    End Class

End Namespace
