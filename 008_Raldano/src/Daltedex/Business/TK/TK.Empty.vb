#Region " Imports "

Imports System.Data.Entity
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Interfaces.TK

#End Region

Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK


    End Class


End Namespace
