#Region "Imports"

Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Business.PR.Common
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.PR

#End Region

Namespace Bayan.Business.PR

    Partial Public Class PR
        Inherits BusinessManagerBase
        Implements IPR

#Region "Methods"

#Region "Calculation"

#Region "Additional Hours"

#Region "HourRate"


#End Region

#End Region

#Region "Vacation"

#Region "General"


#End Region

#End Region

#End Region

#End Region


    End Class


End Namespace
