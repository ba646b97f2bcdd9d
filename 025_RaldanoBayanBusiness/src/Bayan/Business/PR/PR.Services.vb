Namespace Bayan.Business.PR

    ''' <summary>
    ''' The parts of the PR service: its constructors
    ''' and the ST, HR, TK and PR services it reaches through GetST(), GetHR(), GetTK(), GetPR() and
    ''' GetInstant().
    ''' </summary>
    Partial Public Class PR

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
            ' ConnStr is set only by this constructor; the DataContext constructor leaves it Nothing.
            Me.ConnStr = pmEFConnStr
        End Sub

        Public Sub New(pmDataContext As EntityFramework.BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        Private Function GetInstant() As PR
            ' The new instance gets its own context from ConnStr and does not share this one.
            Return New PR(Me.ConnStr)
        End Function

        Private Function GetST() As Interfaces.ST.IST
            ' The ST, HR and TK services share this DataContext, so one SaveChanges saves their changes too.
            Return New ST.ST(Me.DataContext)
        End Function

        Private Function GetHR() As HR.HR
            ' Typed as the HR class (it implements IHR), so PR reaches the HR helpers it shares with it.
            Return New HR.HR(Me.DataContext)
        End Function

        Private Function GetTK() As Interfaces.TK.ITK
            Return New TK.TK(Me.DataContext)
        End Function

        Private Function GetPR() As Interfaces.PR.IPR
            Return Me
        End Function

        Private Sub SaveChanges(Optional Commit As Boolean = True)
            ' With Commit False, nothing is written and pending changes remain in the context.
            If Commit Then DataContext.SaveChanges()
        End Sub

    End Class

End Namespace
