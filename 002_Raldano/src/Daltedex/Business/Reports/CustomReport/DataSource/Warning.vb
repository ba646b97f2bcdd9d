' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/Warning.vb (the sibling line's report), in the Daltedex types.
Imports System.Collections.Generic
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports System.Data.Entity
Imports System.Linq.Expressions
Namespace Daltedex.Business.Reports.CustomReport.DataSource
Partial Public Class Warning
    Inherits Base.Daltedex
#Region "Parameters"
    ''' <summary>
    ''' These are the IDs to report on. When the list is Nothing or empty, the Where clause in
    ''' GetDataSource matches no warning and the report has no rows.
    ''' </summary>
    Private Property WarningIDs As List(Of Long)
#End Region
    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal WarningIDs As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        ' The list is kept for GetDataSource and is only read there.
        Me.WarningIDs = WarningIDs
    End Sub

    ''' <summary>
    ''' One row per warning whose ID is in WarningIDs, with its type and reason names and its document.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        ' Only the cluster and property filter runs in the database. ToList loads every warning of
        ' the property, and the ID test and the projection then run in memory, so WarningType and
        ' WarningReason are read per row. A missing type or reason gives Nothing names. For
        ' example, if WarningIDs is {5, 9} and the property holds warnings 5, 7 and 9, the result
        ' has rows 5 and 9, in the order the query returned them. CInt throws on a WFRequestID
        ' outside the Integer range, and a warning without a request gets an empty Integer?.
        Return (From Warning In DataContext.Set(Of Entities.EmployeeWarning)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                Where WarningIDs IsNot Nothing AndAlso WarningIDs.Contains(Warning.WarningID)
                Select New Reports.Views.Custom.HR.Warning With {
                    .ClusterCode = Warning.ClusterCode,
                    .PropertyCode = Warning.PropertyCode,
                    .EmployeeNumber = Warning.EmployeeNumber,
                    .WarningDate = Warning.WarningDate,
                    .WarningTypeCode = Warning.WarningTypeCode,
                    .WarningTypeName = If(Warning.WarningType Is Nothing, Nothing, Warning.WarningType.WarningTypeName),
                    .WarningTypeNameAlternate = If(Warning.WarningType Is Nothing, Nothing, Warning.WarningType.WarningTypeNameAlternate),
                    .WarningReasonCode = Warning.WarningReasonCode,
                    .WarningReasonName = If(Warning.WarningReason Is Nothing, Nothing, Warning.WarningReason.WarningReasonName),
                    .WarningReasonNameAlternate = If(Warning.WarningReason Is Nothing, Nothing, Warning.WarningReason.WarningReasonNameAlternate),
                    .WFRequestID = If(Warning.WFRequestID.HasValue, CInt(Warning.WFRequestID.Value), New Integer?()),
                    .RequestByPropertyCode = Warning.RequestedByPropertyCode,
                    .RequestedByEmployeeNumber = Warning.RequestedByNumber,
                    .WarningDocumentType = Warning.WarningDocumentType,
                    .WarningDocument = Warning.WarningDocument,
                    .WarningDescription = Warning.WarningDescription}).ToList()
    End Function
End Class
End Namespace
