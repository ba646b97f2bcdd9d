' Implements the option subsystem interface privately: each interface call is passed straight to
' the matching inherited subsystem option routine, so callers reach them only through the
' interface.
Imports Raldano.Daltedex.Interfaces

Namespace Daltedex.Business.TK

    Partial Class ProcedureOption
        Inherits SubSystemProcedureOption
        Implements IOptionSubSystem

        Private Sub CloseOptions() Implements IOptionSubSystem.CloseOptions
            CloseSubSystemOption()
        End Sub 'CloseOptions

        Private Sub InitializeOptions() Implements IOptionSubSystem.InitializeOptions
            InitializeSubSystemOption()
        End Sub 'InitializeOptions

    End Class

End Namespace
