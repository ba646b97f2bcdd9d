Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions
Imports ep = Raldano.Bayan.Persistence.EFRepository
Imports orm = Raldano.Bayan.EntityFramework.Bayan
Imports Raldano.Bayan.Base
Imports System.Linq.Expressions
Imports Raldano.Bayan.Interfaces.TK

Namespace Bayan.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK


#Region "Get Employee With In TimeSpan And Company"


#End Region

#Region "get employees with attendance out of selected company In selected timespan not Included in tksheet plocy args"


#End Region


#Region "get employees with attendance without sheet out of selected company In selected timespan not included in policy args"

#End Region

#Region "Get Employee With In Shift And Out Of TimeSpan And Company"


#End Region

    End Class

End Namespace
