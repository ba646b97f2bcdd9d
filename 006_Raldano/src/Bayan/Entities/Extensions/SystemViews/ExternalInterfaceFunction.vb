' Supplies fixed catalogues of function entries for external interfaces, where each entry pairs a
' display name, a function text and a usage description. GetCommonFunctions builds the four
' entries that every public method here starts from. Each Get...InterfaceFunctions method then
' adds the entries specific to its interface. Every call builds fresh lists and objects, so
' callers share no state.
Namespace Bayan.Entities.Extensions.SystemViews
Public Class ExternalInterfaceFunction
    Public Property FunctionName As String
    Public Property FunctionText As String
    Public Property FunctionDescription As String
    ''' <summary>
    ''' Being private, this method reaches callers only through the per-interface methods below. It
    ''' returns a new list each time, so appending to one result never changes another.
    ''' </summary>
    Private Shared Function GetCommonFunctions() As List(Of ExternalInterfaceFunction)
        Dim FunctionsList As New List(Of ExternalInterfaceFunction)
        Dim FunctionHolder As ExternalInterfaceFunction

        ' Unlike the other entries, FunctionText here is a multi-word skeleton of the whole
        ' construct rather than a single name. The description spells out a two-branch example
        ' with an else value.
        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "Case when",
            .FunctionText = "case when then else End ",
            .FunctionDescription = "case when condition 1 then  Value 1 " &
                " when condition 2 then Value 2" &
                " else Value 3 End"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "ConvertToString",
            .FunctionText = "ConvertToString",
            .FunctionDescription = "ConvertToString(FieldName String)"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "GetDate",
            .FunctionText = "GetDate",
            .FunctionDescription = "GetDate()"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
           .FunctionName = "GetSerial",
           .FunctionText = "GetSerial",
           .FunctionDescription = "GetSerial()"}
        FunctionsList.Add(FunctionHolder)

        Return FunctionsList
    End Function


    ''' <summary>
    ''' Bank list: the four common entries come first, then five bank-specific ones, nine in total,
    ''' kept in the order added.
    ''' </summary>
    Public Shared Function GetBankInterfaceFunctions() As List(Of ExternalInterfaceFunction)
        Dim FunctionsList As New List(Of ExternalInterfaceFunction)
        Dim FunctionHolder As ExternalInterfaceFunction
        FunctionsList.AddRange(GetCommonFunctions)
        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "GetCount",
            .FunctionText = "GetCount",
            .FunctionDescription = "GetCount(FieldName String)"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
           .FunctionName = "GetSum",
           .FunctionText = "GetSum",
           .FunctionDescription = "GetSum(FieldName String)"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
           .FunctionName = "GetReferenceNumber",
           .FunctionText = "GetReferenceNumber",
           .FunctionDescription = "GetReferenceNumber()"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
           .FunctionName = "GetOfficialDocumentNumber",
           .FunctionText = "GetOfficialDocumentNumber",
           .FunctionDescription = "GetOfficialDocumentNumber(DocumentTypeCode Integer)"}
        FunctionsList.Add(FunctionHolder)

        FunctionHolder = New ExternalInterfaceFunction With {
          .FunctionName = "GetOfficialDocumentExpiryDate",
          .FunctionText = "GetOfficialDocumentExpiryDate",
          .FunctionDescription = "GetOfficialDocumentExpiryDate(DocumentTypeCode Integer)"}

        FunctionsList.Add(FunctionHolder)
        Return FunctionsList
    End Function
    ''' <summary>
    ''' Employee profile list: the four common entries followed by GetRank, whose description shows
    ''' that it takes a field name and a position.
    ''' </summary>
    Public Shared Function GetEmployeeProfileInterfaceFunctions() As List(Of ExternalInterfaceFunction)
        Dim FunctionsList As New List(Of ExternalInterfaceFunction)
        Dim FunctionHolder As ExternalInterfaceFunction

        FunctionsList.AddRange(GetCommonFunctions)
        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "GetRank",
            .FunctionText = "GetRank",
            .FunctionDescription = "GetRank(FieldName string, Position int)"}
        FunctionsList.Add(FunctionHolder)

        Return FunctionsList
    End Function
    ''' <summary>
    ''' Attendance list: the common entries plus GetTotalVacationDays. Its description states that
    ''' it works only with a summarized data source, but nothing in this class enforces that.
    ''' </summary>
    Public Shared Function GetAttendanceInterfaceFunctions() As List(Of ExternalInterfaceFunction)
        Dim FunctionsList As New List(Of ExternalInterfaceFunction)
        Dim FunctionHolder As ExternalInterfaceFunction

        FunctionsList.AddRange(GetCommonFunctions)

        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "GetTotalVacationDays",
            .FunctionText = "GetTotalVacationDays",
            .FunctionDescription = "GetTotalVacationDays(VacationTypeCode String (Example: 'A'), Credit Boolean (Example: 0)). This Function can be used only with summarized data source"}
        FunctionsList.Add(FunctionHolder)

        Return FunctionsList
    End Function

    ''' <summary>
    ''' Voucher list: the common entries plus GetTCode, five entries in all.
    ''' </summary>
    Public Shared Function GetVoucerInterfaceFunctions() As List(Of ExternalInterfaceFunction)
        Dim FunctionsList As New List(Of ExternalInterfaceFunction)
        Dim FunctionHolder As ExternalInterfaceFunction

        FunctionsList.AddRange(GetCommonFunctions)


        FunctionHolder = New ExternalInterfaceFunction With {
            .FunctionName = "GetTCode",
            .FunctionText = "GetTCode",
            .FunctionDescription = "GetTCode(TName  String)"}
        FunctionsList.Add(FunctionHolder)
        Return FunctionsList
    End Function

End Class

End Namespace
