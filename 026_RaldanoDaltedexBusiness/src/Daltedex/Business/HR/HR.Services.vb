Imports Raldano.Daltedex.EntityFramework

Namespace Daltedex.Business.HR

    ''' <summary>
    ''' HR's constructors and the other services it works with, laid out as PR's and TK's.
    ''' </summary>
    Partial Public Class HR

        Dim ConnStr As String

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
            ConnStr = pmEFConnStr
        End Sub

        Public Sub New(pmDataContext As DaltedexEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' A new HR with its own context (from ConnStr), so it does not see this one's pending changes.
        ''' </summary>
        Private Function GetInstant() As HR
            Return New HR(ConnStr)
        End Function

        ''' <summary>
        ''' ST and TK share this DataContext, so one SaveChanges saves their changes too.
        ''' </summary>
        Private Function GetST() As Interfaces.ST.IST
            Return New ST.ST(DataContext)
        End Function

        Private Function GetTK() As Interfaces.TK.ITK
            Return New TK.TK(DataContext)
        End Function

    End Class

End Namespace
