' Group band base that fixes, once at construction, whether the band is used, exposing that flag
' read-only so it cannot change afterward.
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Reports

Namespace Daltedex.Business.Reports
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
