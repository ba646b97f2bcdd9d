' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeRecognition.vb (the sibling line's report), in the Daltedex types.
Imports System.Data.Entity
Imports Raldano.Daltedex.EntityFramework
Imports System.Data.Entity.Core.Objects
Imports Raldano.Daltedex.Business.Reports.CustomReport.Views
Imports res = Raldano.Daltedex.Resources.ResourcesModule
Imports Raldano.Daltedex.Persistence

Namespace Daltedex.Business.Reports.CustomReport.DataSource

    ''' <summary>
    ''' Rows for the recognitions recorded for the employees selected by FilterView.
    ''' </summary>
    Public Class EmployeeRecognition
        Inherits Base.Daltedex

        Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' Loads recognition records through EmployeeRecognitionPrst, keeps those of employees that
        ''' FilterView lists and maps each one to an EmployeeRecognitionsView with the reason's
        ''' names.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object

            Dim EmpRecognitionPersistence = New Persistence.DBContext.EmployeeRecognitionPrst(DataContext)

            ' ToList holds the current cluster's and property's records in memory for the join
            ' that follows.
            Dim resultOfDB = EmpRecognitionPersistence.GetAll.Where(Function(EP) EP.ClusterCode = ClusterCode And EP.PropertyCode = PropertyCode).ToList

            ' A record is kept once for each FilterView row with the same cluster, property and
            ' employee number. The Where only repeats the load condition.
            Dim resultFinaly = From ED In resultOfDB Join F In FilterView
                                     On ED.ClusterCode Equals F.ClusterCode And ED.PropertyCode Equals F.PropertyCode And ED.EmployeeNumber Equals F.EmployeeNumber
                                     Where ED.ClusterCode = ClusterCode And ED.PropertyCode = PropertyCode

            ' When RecognitionReasonCode is Nothing, both reason names are Nothing and
            ' RecognitionReason is not touched. For example, a record with no reason code still
            ' appears, with blank names.
            Return resultFinaly.Select(Function(c) New EmployeeRecognitionsView With {
                                    .ClusterCode = c.ED.ClusterCode,
                                    .PropertyCode = c.ED.PropertyCode,
                                    .EmployeeNumber = c.ED.EmployeeNumber,
                                    .RecognitionDate = c.ED.RecognitionDate,
                                    .RecognitionReasonName = If(c.ED.RecognitionReasonCode Is Nothing, Nothing, c.ED.RecognitionReason.RecognitionReasonName),
                                    .RecognitionReasonNameAlternate = If(c.ED.RecognitionReasonCode Is Nothing, Nothing, c.ED.RecognitionReason.RecognitionReasonNameAlternate)
                                    }
                                  ).ToList

        End Function
    End Class
End Namespace
