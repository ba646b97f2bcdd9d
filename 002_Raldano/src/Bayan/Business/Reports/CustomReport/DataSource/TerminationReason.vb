' Supplies a custom report with termination reasons: it fetches the records for the ClusterCode
' and PropertyCode values in scope, copies each into a report view row, and returns the finished
' list.
Imports System.Linq
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.EntityFramework

Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class TerminationReason
        Inherits Base.Bayan

#Region "Ctor"
        ''' <summary>
        ''' All three arguments go straight to the base constructor; this class keeps no state of
        ''' its own.
        ''' </summary>
        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
#End Region

#Region "Implementation"

        Public Overrides Function GetDataSource() As Object

            ' Copies field by field: both codes, the reason code, and both name fields.
            Dim List = ST.GetTerminationReasons(ClusterCode, PropertyCode).Select(Of Reports.Views.Custom.HR.PersonalActionForm.TerminationReason)(
                Function(TerminationReason) New Reports.Views.Custom.HR.PersonalActionForm.TerminationReason With {
                    .ClusterCode = TerminationReason.ClusterCode,
                    .PropertyCode = TerminationReason.PropertyCode,
                    .TerminationReasonCode = TerminationReason.TerminationReasonCode,
                    .TerminationReasonName = TerminationReason.TerminationReasonName, .TerminationReasonNameAlternate = TerminationReason.TerminationReasonNameAlternate
                })
            ' ToList runs the projection now, so the caller gets a filled list rather than a
            ' deferred sequence.
            Return List.ToList()

        End Function

#End Region

    End Class
End Namespace
