' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeOfficalDocument.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.CustomReport.DataSource.Base
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Declares no GetDataSource override, so the report gets whatever Base.Daltedex's GetDataSource
    ''' returns.
    ''' </summary>
    Public Class EmployeeOfficalDocument
        Inherits Base.Daltedex

        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub


        ''' <summary>
        ''' One row per official document of the employees in FilterView, with the document type's names.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Return (From Document In DataContext.Set(Of Entities.EmployeeOfficialDocument)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                    Join Filter In FilterView.ToList() On Document.ClusterCode Equals Filter.ClusterCode And Document.PropertyCode Equals Filter.PropertyCode And Document.EmployeeNumber Equals Filter.EmployeeNumber
                    Select New Reports.Views.Custom.TimeKeeping.EmployeeOfficialDocument With {
                        .ClusterCode = Document.ClusterCode,
                        .PropertyCode = Document.PropertyCode,
                        .EmployeeNumber = Document.EmployeeNumber,
                        .DocumentTypeCode = Document.DocumentTypeCode,
                        .DocumentTypeName = If(Document.OfficialDocumentType Is Nothing, Nothing, Document.OfficialDocumentType.DocumentTypeName),
                        .DocumentTypeNameAlternate = If(Document.OfficialDocumentType Is Nothing, Nothing, Document.OfficialDocumentType.DocumentTypeNameAlternate),
                        .DocumentNumber = Document.DocumentNumber,
                        .IssuePlace = Document.IssuePlace,
                        .ExpiryDate = Document.ExpiryDate,
                        .IssueDate = Document.IssueDate}).ToList()
        End Function
    End Class
End Namespace
