Imports System.Data.Objects
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Entities.Extensions.Payroll
Imports Raldano.Bayan.Entities.Extensions.Views.Payroll.Calculation
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Persistence


Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR
    End Class

End Namespace
