' Bayan PR helpers for the vacation types paid through accrual, which the other Bayan PR files call; they
' follow the Daltedex line's PR in Bayan's types.
Imports Raldano.Bayan.Entities.Extensions.Constants
Imports System.Transactions
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Base.Enums
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.DTO
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Interfaces.PR
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core
Imports Raldano.Core.Framework.Infrastructure
Imports Raldano.Core.Framework.Persistence.DbCxt

Namespace Bayan.Business.PR

    Partial Public Class PR

        Private Function GetVacationTypesForAccuralPayment(ClusterCode As String, PropertyCode As String) As IQueryable(Of VacationType)

            Dim upperresult = Me.GetST().GetVacationTypes(ClusterCode, PropertyCode)

            ' Only accrued vacation types that have a payment allowance code can be paid out.
            Dim result = From V In upperresult.Where(Function(V) V.Accrued = True AndAlso Not V.PaymentAllowanceCode Is Nothing)

            Return result
        End Function

    End Class

End Namespace
