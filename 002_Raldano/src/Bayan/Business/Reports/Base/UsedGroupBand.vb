' Bayan copy of the Daltedex report file Daltedex/Business/Reports/UsedGroupBand.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Reports

Namespace Bayan.Business.Reports
    ''' <summary>
    ''' Used is fixed at construction and cannot change afterwards.
    ''' </summary>
    Public MustInherit Class UsedGroupBand
        Inherits BaseGroupBand

        Private _Used As Boolean

        Public ReadOnly Property Used As Boolean
            Get
                Return _Used
            End Get
        End Property

        Public Sub New(_UsedParameter As Boolean)
            _Used = _UsedParameter
        End Sub

    End Class

End Namespace
