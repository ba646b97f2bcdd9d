Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.Reports.CustomReport.DataSource.WFRequest
''' <summary>
''' One row per signature on the requested IDs. LastComment is reduced from the stored comment XML
''' to the comment of its last entry.
''' </summary>
Public Class RequestSignatures
    Inherits Base.WFRequest

    ''' <summary>
    ''' The request ID list goes to Base.WFRequest, which exposes it as RequestIDList for the filter
    ''' in GetDataSource.
    ''' </summary>
    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object
        ' All signatures for the cluster and property are loaded with ToList, so the RequestIDList
        ' filter runs in memory. CInt throws OverflowException for a RequestID outside Int32
        ' range, and a missing BatchNumber or BatchOrder becomes 0. LastComment starts out holding
        ' the raw Comments text.
        Dim Signatures As List(Of Reports.Views.BuiltIn.Workflow.General.RequestSignatures) =
            (From Signature In FunctionsModule.GetSignaturesByPropertyCode(DataContext, ClusterCode, PropertyCode).ToList()
             Where RequestIDList.Contains(Signature.RequestID)
             Select New Reports.Views.BuiltIn.Workflow.General.RequestSignatures With {
                 .ClusterCode = Signature.ClusterCode, .PropertyCode = Signature.PropertyCode, .RequestID = CInt(Signature.RequestID),
                 .SignatureNumber = Signature.SignatureNumber, .SignatureOrder = Signature.SignatureOrder,
                 .BatchNumber = If(Signature.BatchNumber, 0), .BatchOrder = If(Signature.BatchOrder, 0),
                 .SignedByPropertyCode = Signature.SignedByPropertyCode, .SignedByNumber = Signature.SignedByNumber,
                 .SignedOn = Signature.SignedOn, .LastComment = Signature.Comments}).ToList()

        ' This second pass rewrites LastComment in place on each row built above.
        For Each SignatureItem In Signatures
            ' A signature with no comments keeps LastComment as Nothing.
            If SignatureItem.LastComment IsNot Nothing Then
                Dim Followup As New DataSet
                ' ReadXml infers a schema from the comment text, and only the first resulting
                ' table is used.
                Followup.ReadXml(New System.IO.StringReader(SignatureItem.LastComment))
                ' When no table or row is produced, LastComment keeps the raw stored text.
                If Followup.Tables.Count > 0 AndAlso Followup.Tables(0).Rows.Count > 0 Then
                    ' Takes the Comment column of the last row. For example, three entries give
                    ' Rows(2).
                    SignatureItem.LastComment = CStr(Followup.Tables(0).Rows(Followup.Tables(0).Rows.Count - 1)("Comment"))
                End If
            End If
        Next

        ' Rows keep the order returned by GetSignaturesByPropertyCode, because nothing here sorts
        ' them.
        Return Signatures
    End Function

End Class
End Namespace
