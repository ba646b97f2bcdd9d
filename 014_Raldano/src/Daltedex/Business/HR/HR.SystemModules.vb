Imports Raldano.Daltedex.Entities
Imports Raldano.Core
Namespace Daltedex.Business.HR

    ''' <summary>
	''' Business Manager Class For HR
	''' </summary>
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements Interfaces.HR.IHR

        ''' <summary>
        ''' Private, so visible only within HR's partial class files; numbers are explicit.
        ''' </summary>
        Private Enum SystemModules
            HR = 1
            TK = 2
        End Enum

    End Class

End Namespace
