' Builds a query of one employee's warnings for the HR business manager, combining each warning
' with the names of its reason and type.
Imports System.Linq.Expressions
Imports Raldano.Daltedex.Interfaces.HR
Imports Raldano.Daltedex.Interfaces.TK
Imports Raldano.Daltedex.Interfaces.ST
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports System.Transactions

Namespace Daltedex.Business.HR
    Partial Public Class HR
        Inherits Base.BusinessManagerBase
        Implements IHR

        ''' <summary>
        ''' A warning matches only when its cluster, property and employee number all equal the
        ''' arguments; an employee with no warnings yields an empty query.
        ''' </summary>
        Public Function GetEmployeeWarningsByEmployeeNumber(pmClusterCode As String, pmPropertyCode As String, pmEmployeeNumber As String) As IQueryable(Of Object) Implements IHR.GetEmployeeWarningsByEmployeeNumber

            Dim ReturnValue As IQueryable(Of Object)
            ' The persistence object uses the manager's DataContext, so that context must stay
            ' usable until the caller enumerates the result.
            Dim pmodelementity As New EmployeeWarningPrst(DataContext)
            ' The anonymous projection is typed only as Object for callers; WarningNumber carries
            ' WarningID, and the name fields come through the WarningReason and WarningType
            ' navigation properties.
            ReturnValue = pmodelementity.GetAll.Where(Function(R) R.ClusterCode = pmClusterCode AndAlso R.PropertyCode = pmPropertyCode AndAlso R.EmployeeNumber = pmEmployeeNumber).Select(Function(R) New With {.ClusterCode = R.ClusterCode, .PropertyCode = R.PropertyCode, .EmployeeNumber = R.EmployeeNumber, .WarningDate = R.WarningDate, .WarningNumber = R.WarningID, .WarningReasonCode = R.WarningReasonCode, .WarningTypeCode = R.WarningTypeCode, .WarningReasonName = R.WarningReason.WarningReasonName, .WarningReasonNameAlternate = R.WarningReason.WarningReasonNameAlternate, .WarningTypeName = R.WarningType.WarningTypeName, .WarningTypeNameAlternate = R.WarningType.WarningTypeNameAlternate, .WarningDocument = R.WarningDocument, .WarningDocumentType = R.WarningDocumentType})
            Return ReturnValue

        End Function
    End Class
End Namespace
