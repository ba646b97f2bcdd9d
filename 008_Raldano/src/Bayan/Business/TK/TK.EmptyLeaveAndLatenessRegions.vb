Imports Raldano.Bayan.Information
Imports Raldano.Bayan.Base
Imports System.Data.SqlClient
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.EntityFramework
Imports System.Linq.Expressions
Imports System.Data.Entity.Infrastructure
Imports Raldano.Bayan.Enums
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Persistence.BayanReportRecord.HR
Imports Raldano.Core.Extensions
Imports Raldano.Core
Imports Raldano.Bayan.Entities.Extensions.Views.TK
Imports Raldano.Bayan.Persistence.BayanReportRecord.TK
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Entities.Extensions

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

#Region "Leave Deduction "

#Region "GetLeaveDeductionViews"
#Region "CallForLeaveDeduction"

#Region "Debbug"


#End Region

#End Region
#End Region

#End Region

#Region "Execptional Permission"

#Region "ListViews"

#Region "Debbug"

#End Region

#End Region

#End Region

#Region "Repetitional Turns"

#Region "ListViews"

#Region "Debbug"

#End Region

#End Region

#End Region

#Region "Lateness Optimization"

#Region "Format Of Respone"


#End Region

#Region "ListViews"

#Region "Debbug"

#End Region

#End Region

#End Region

#Region "Pending Leave request"

#Region "_BasicDetails"


#End Region

#End Region


#Region "TKMonthlyWorkingHoursLists"


#End Region

#Region "TKDailyWorkingHoursReportLists"


#End Region


#Region "TKExecptionalPermissionProcessing"

#Region "existingTKExecptionalPermissionObj"

#End Region


#End Region

#Region "TKYearPatternsLists"

#End Region

    End Class
End Namespace
