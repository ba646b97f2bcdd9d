Imports Raldano.Bayan.Business.HR
Imports Raldano.Bayan.Business.PR
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Business.TR
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base

Namespace Bayan.Business.Reports.CustomReport.DataSource

    Public Class BankPayrollList
        Inherits Base.MonthlyPayroll


#Region " Properties"

        ''' <summary>
        ''' Recomputed on every read, and the backing field only keeps the last result. Design view
        ''' returns All so the layout runs unfiltered.
        ''' </summary>
        Private ReadOnly Property BankTransferType As BankTransferTypeEnum
            Get
                If DesginView = True Then
                    _BankTransferType = BankTransferTypeEnum.All
                Else
                    _BankTransferType = Helper.GetBankTransferType(FilterCriteiraObj)
                End If
                Return _BankTransferType
            End Get
        End Property

        Private _BankTransferType As BankTransferTypeEnum

        Public ReadOnly Property ShowCashList As Boolean
            Get
                If DesginView = True Then
                    _ShowCashList = False
                Else
                    ' Cash payments are shown whenever the filter narrows the transfer type.
                    ' Choosing All hides them.
                    _ShowCashList = Helper.GetBankTransferType(FilterCriteiraObj) <> BankTransferTypeEnum.All
                End If
                Return _ShowCashList
            End Get
        End Property
        Private _ShowCashList As Boolean
#End Region

#Region " Branches"

        Private ReadOnly Property ConsiderBankBranchesArray As Boolean
            Get
                If DesginView = True Then
                    _ConsiderBankBranchesArray = False
                Else
                    _ConsiderBankBranchesArray = Helper.ConsiderSelectionArray(FilterCriteiraObj, MultiSelectionArrays.BankBranches)
                End If
                Return _ConsiderBankBranchesArray
            End Get
        End Property
        Private _ConsiderBankBranchesArray As Boolean

        Public ReadOnly Property BankBranchesArray As List(Of String)
            Get
                ' Design view, or a filter that does not restrict branches, yields an empty list
                ' rather than a branch lookup.
                If DesginView = True OrElse ConsiderBankBranchesArray = False Then
                    _BankBranchesArray = New List(Of String)
                Else
                    ' Branch codes are read by cluster, property and session, not from the filter
                    ' object itself.
                    _BankBranchesArray = Helper.GetBankBranchesArray(DataContext, ClusterCode, PropertyCode, SessionID)
                End If
                Return _BankBranchesArray
            End Get
        End Property
        Private _BankBranchesArray As List(Of String)
#End Region

#Region "Constructors"

        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon, ByRef FilterCriteiraObjParameter As FilterCriteira, ByRef DesignViewParameter As Boolean)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon, FilterCriteiraObjParameter, DesignViewParameter)
        End Sub

#End Region


    End Class

End Namespace
