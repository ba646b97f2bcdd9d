' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/Recognition.vb (the sibling line's report), in the Daltedex types.
Imports System.Collections.Generic
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports System.Data.Entity
Imports System.Linq.Expressions
Namespace Daltedex.Business.Reports.CustomReport.DataSource
Partial Public Class Recognition
    Inherits Base.Daltedex
#Region "Parameters"
    ''' <summary>
    ''' Only recognitions whose RecognitionID appears in this list are returned, so an empty list
    ''' gives an empty result.
    ''' </summary>
    Private Property RecognitionIDs As List(Of Long)
#End Region
    ''' <summary>
    ''' The list is stored as passed and only read when GetDataSource runs.
    ''' </summary>
    Public Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RecognitionIDs As List(Of Long))
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        Me.RecognitionIDs = RecognitionIDs
    End Sub

    ''' <summary>
    ''' One row per recognition whose ID is in RecognitionIDs, with its reason names.
    ''' </summary>
    Public Overrides Function GetDataSource() As Object
        ' The cluster and property filter is applied in the database query. ToList then loads
        ' those rows, so the ID check and the projection run in memory. A missing
        ' RecognitionReason gives Nothing names. WFRequestID stays Nothing when it has no value,
        ' and CInt throws OverflowException for a value outside Integer range.
        Return (From Recognition In DataContext.Set(Of Entities.EmployeeRecognition)().Where(Function(x) x.ClusterCode = ClusterCode And x.PropertyCode = PropertyCode).ToList()
                Where RecognitionIDs.Contains(Recognition.RecognitionID)
                Select New Reports.Views.Custom.HR.Recognition With {
                    .ClusterCode = Recognition.ClusterCode,
                    .PropertyCode = Recognition.PropertyCode,
                    .EmployeeNumber = Recognition.EmployeeNumber,
                    .RecognitionDate = Recognition.RecognitionDate,
                    .RecognitionReasonCode = Recognition.RecognitionReasonCode,
                    .RecognitionReasonName = If(Recognition.RecognitionReason Is Nothing, Nothing, Recognition.RecognitionReason.RecognitionReasonName),
                    .RecognitionReasonNameAlternate = If(Recognition.RecognitionReason Is Nothing, Nothing, Recognition.RecognitionReason.RecognitionReasonNameAlternate),
                    .WFRequestID = If(Recognition.WFRequestID.HasValue, CInt(Recognition.WFRequestID.Value), New Integer?()),
                    .RequestByPropertyCode = Recognition.RequestedByPropertyCode,
                    .RequestedByEmployeeNumber = Recognition.RequestedByNumber,
                    .RecognitionDescription = Recognition.RecognitionDescription}).ToList()
    End Function
End Class
End Namespace
