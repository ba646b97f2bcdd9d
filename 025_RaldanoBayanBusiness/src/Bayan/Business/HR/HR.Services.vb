Namespace Bayan.Business.HR

    ''' <summary>
    ''' The parts of the HR service: its constructors,
    ''' the ST and TK services it reaches through GetST() and GetTK(), and GetInstant().
    ''' </summary>
    Partial Public Class HR

        ''' <summary>
        ''' The module an overtime change comes from; the overtime checks differ per module.
        ''' </summary>
        Private Enum SystemModules
            HR = 1
            TK = 2
            TimeKeeping = TK
        End Enum

        Public Sub New(pmEFConnStr As String)
            MyBase.New(pmEFConnStr)
        End Sub

        Public Sub New(pmDataContext As EntityFramework.BayanEntities)
            MyBase.New(pmDataContext)
        End Sub

        ''' <summary>
        ''' A second HR on its own context, from the same connection string, to read stored values
        ''' unaffected by the changes pending on this one.
        ''' </summary>
        Private Function GetInstant() As HR
            Return New HR(EFConnStr)
        End Function

        Private Function GetST() As Interfaces.ST.IST
            ' The ST and TK services share this DataContext, so one SaveChanges saves their changes too.
            Return New ST.ST(DataContext)
        End Function

        Private Function GetTK() As Interfaces.TK.ITK
            Return New TK.TK(DataContext)
        End Function

        Private Sub SaveChanges(Optional Commit As Boolean = True)
            ' With Commit False, nothing is written and pending changes remain in the context.
            If Commit Then DataContext.SaveChanges()
        End Sub

    End Class

End Namespace
