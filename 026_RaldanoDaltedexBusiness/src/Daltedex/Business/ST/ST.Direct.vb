Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.ST

    ''' <summary>
    ''' Operations called on the class itself (TK, the reports), not through the IST contract.
    ''' </summary>
    Partial Public Class ST

        ''' <summary>
        ''' The admin units assigned to the user on the property.
        ''' </summary>
        Public Function GetAdminUnitsByUserID(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal UserID As Integer) As IQueryable(Of AdminUnit)
            ' UnitIDs stays a deferred query, and Contains filters the admin units by it. A user
            ' with no units on the property gets an empty result.
            Dim UnitIDs = Records(Of UserUnit)().Where(Function(U) U.ClusterCode = ClusterCode AndAlso U.PropertyCode = PropertyCode AndAlso U.UserID = UserID).Select(Function(U) U.UnitID)
            Return Records(Of AdminUnit)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode AndAlso UnitIDs.Contains(A.UnitID))
        End Function

        ''' <summary>
        ''' This is a deferred, unordered query over the property's units.
        ''' </summary>
        Public Function GetAdminUnits(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of AdminUnit)
            Return Records(Of AdminUnit)().Where(Function(A) A.ClusterCode = ClusterCode AndAlso A.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' The result is deferred and unordered, filtered by both codes.
        ''' </summary>
        Public Function GetOccupations(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Occupation)
            Return Records(Of Occupation)().Where(Function(O) O.ClusterCode = ClusterCode AndAlso O.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Same shape as GetOccupations: deferred, unordered, and filtered by both codes.
        ''' </summary>
        Public Function GetGrades(ByVal ClusterCode As String, ByVal PropertyCode As String) As IQueryable(Of Grade)
            Return Records(Of Grade)().Where(Function(G) G.ClusterCode = ClusterCode AndAlso G.PropertyCode = PropertyCode)
        End Function

        ''' <summary>
        ''' Returns the first matching employee, or Nothing when the number is not found on the
        ''' property.
        ''' </summary>
        Public Function GetEmployee(ByVal ClusterCode As String, ByVal PropertyCode As String, ByVal EmployeeNumber As String) As Employee
            Return Records(Of Employee)().FirstOrDefault(Function(E) E.ClusterCode = ClusterCode AndAlso E.PropertyCode = PropertyCode AndAlso E.EmployeeNumber = EmployeeNumber)
        End Function

        ''' <summary>
        ''' Marital states are matched by cluster only, with no property code. The result is Nothing
        ''' when the code is not found.
        ''' </summary>
        Public Function GetMaritalState(ByVal ClusterCode As String, ByVal MaritalStateCode As String) As MaritalState
            Return Records(Of MaritalState)().FirstOrDefault(Function(M) M.ClusterCode = ClusterCode AndAlso M.MaritalStateCode = MaritalStateCode)
        End Function

    End Class

End Namespace
