' Collects the signatures recorded against the selected workflow requests and reduces each stored
' comment to its latest entry. GetSignaturesByPropertyCode supplies signatures for the report's
' cluster and property. The query keeps those whose RequestID is in RequestIDList and copies them
' into view rows, with the raw Comments in LastComment. The loop then rewrites LastComment in
' place before the same list is returned.
Imports Raldano.Bayan.Business.Reports.Views.BuiltIn.Workflow.General
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.Reports.CustomReport.DataSource.WFRequest
Public Class RequestSignatures : Inherits Base.WFRequest

    Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, RequestIDListParameter As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, RequestIDListParameter)
    End Sub

    Public Overrides Function GetDataSource() As Object

        ' ToList materialises the rows so that the loop below changes LastComment on the same
        ' objects that are returned.
        Dim Signatures As List(Of Reports.Views.BuiltIn.Workflow.General.RequestSignatures) = (From Signature In GetSignaturesByPropertyCode(DataContext, ClusterCode, PropertyCode) Where RequestIDList.Contains(Signature.RequestID) Select New Reports.Views.BuiltIn.Workflow.General.RequestSignatures With {.ClusterCode = Signature.ClusterCode, .PropertyCode = Signature.PropertyCode, .RequestID = Signature.RequestID, .SignatureNumber = Signature.SignatureNumber, .SignatureOrder = Signature.SignatureOrder, .BatchNumber = Signature.BatchNumber, .BatchOrder = Signature.BatchOrder, .SignedByPropertyCode = Signature.SignedByPropertyCode, .SignedByNumber = Signature.SignedByNumber, .SignedOn = Signature.SignedOn, .LastComment = Signature.Comments}).ToList

        Dim ReaderFollowup As System.IO.StringReader
        Dim DataSetFollowup As New DataSet

        For Each SignatureItem In Signatures
            If SignatureItem.LastComment IsNot Nothing Then
                Dim Employee As Entities.Employee = Nothing
                ReaderFollowup = New System.IO.StringReader(SignatureItem.LastComment)
                ' A new DataSet for each comment keeps tables read from an earlier comment out of
                ' this one. Comment text that is not well-formed XML makes ReadXml throw.
                DataSetFollowup = New DataSet
                DataSetFollowup.ReadXml(ReaderFollowup)
                ' If the XML yields no table or no rows in the first table, LastComment keeps the raw text. Otherwise it takes
                ' the Comment column of the last row in the first table.
                If DataSetFollowup.Tables.Count > 0 AndAlso DataSetFollowup.Tables(0).Rows.Count > 0 Then
                    SignatureItem.LastComment = DataSetFollowup.Tables(0).Rows(DataSetFollowup.Tables(0).Rows.Count - 1)("Comment")
                End If
            End If
        Next

        Return Signatures

    End Function

End Class
End Namespace
