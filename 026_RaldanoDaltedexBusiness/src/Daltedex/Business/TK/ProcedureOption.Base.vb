Namespace Daltedex.Business.TK

    ''' <summary>
    ''' Base of a sub-system's procedure options (TK's ProcedureOption): the options are open
    ''' between InitializeSubSystemOption and CloseSubSystemOption.
    ''' </summary>
    Public MustInherit Class SubSystemProcedureOption

        Public ReadOnly Property IsOpen As Boolean

        Protected Sub InitializeSubSystemOption()
            _IsOpen = True
        End Sub

        Protected Sub CloseSubSystemOption()
            _IsOpen = False
        End Sub

    End Class

End Namespace

Namespace Daltedex.Interfaces

    ''' <summary>
    ''' A sub-system's options, opened and closed by the sub-system.
    ''' </summary>
    Public Interface IOptionSubSystem
        Sub InitializeOptions()
        Sub CloseOptions()
    End Interface

End Namespace
