Imports System.Collections.Generic
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports System.Data.Entity
Imports System.Linq.Expressions
Namespace Bayan.Business.Reports.CustomReport.DataSource
Partial Public Class Recognition
    Inherits Base.Bayan
#Region "Parameters"
    ''' <summary>
    ''' IDs of the recognition records this data source is limited to, held for the lifetime of the
    ''' instance.
    ''' </summary>
    Private Property RecognitionIDs As List(Of Long)
#End Region
    Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByVal RecognitionIDs As List(Of Long))
        ' The base class receives the data context, common variables and lexicon before the IDs
        ' are stored.
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        Me.RecognitionIDs = RecognitionIDs
    End Sub
End Class
End Namespace
