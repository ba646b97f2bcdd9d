' Inserts an employee degree record after checking it against that employee's existing degrees.
' InsertEmployeeDegree validates first and then hands the record to the persistence class.
' ValidateEmployeeDegree scopes the check to the record's cluster, property and employee number,
' rejects a second degree in the same DegreeYear on insert, and requires a degree code and a
' country code.
Imports Raldano.Core
Imports Raldano.Daltedex.Entities

Namespace Daltedex.Business.HR

    ''' <summary>
    ''' Inserting one degree record, which UpdateEmployeeDegrees (HR.PersonalInfoUpdates) calls, as the Bayan line's
    ''' HR holds it (014 Bayan/Business/HR/HR.EmployeeDegreeAndCheckList.vb).
    ''' </summary>
    Partial Public Class HR

        Private Sub InsertEmployeeDegree(ByRef EmployeeDegree As EmployeeDegree, Commit As Boolean)
            Dim _Prist As New Persistence.DBContext.EmployeeDegreePrst(DataContext)
            ' Validation runs before Insert, so a record that fails it throws and is never passed
            ' to the persistence layer.
            ValidateEmployeeDegree(EmployeeDegree, Entities.Extensions.Constants.TransTypeEnum.Insert)
            ' The caller's Commit flag is passed through unchanged.
            _Prist.Insert(EmployeeDegree, Commit)
        End Sub

        Private Sub ValidateEmployeeDegree(EmployeeDegree As EmployeeDegree, TransType As Entities.Extensions.Constants.TransTypeEnum)
            Dim _Prist As New Persistence.DBContext.EmployeeDegreePrst(DataContext)
            Dim _Q = _Prist.GetAll.Where(Function(D) D.ClusterCode = EmployeeDegree.ClusterCode AndAlso D.PropertyCode = EmployeeDegree.PropertyCode AndAlso D.EmployeeNumber = EmployeeDegree.EmployeeNumber)
            Select Case TransType
                Case Entities.Extensions.Constants.TransTypeEnum.Insert
                    ' Only the Insert case is checked, so other TransType values skip the
                    ' duplicate-year rule. For example, an employee who already has a degree with
                    ' DegreeYear 2015 cannot be given a second one for 2015.
                    If _Q.Count(Function(x) x.DegreeYear = EmployeeDegree.DegreeYear) > 0 Then
                        Throw New DuplicateKeyException(MainHelper.GetPropertyName(Of EmployeeDegree, Integer)(Function(T) T.DegreeYear))
                    End If
            End Select
            ' The required-field checks run after the duplicate check, so a duplicate year is
            ' reported before a missing code. A code that is only whitespace counts as missing.
            If String.IsNullOrWhiteSpace(EmployeeDegree.DegreeCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.DegreeCode))
            End If
            If String.IsNullOrWhiteSpace(EmployeeDegree.CountryCode) Then
                Throw New RequiredFieldException(MainHelper.GetPropertyName(Of EmployeeDegree, String)(Function(T) T.CountryCode))
            End If
        End Sub

    End Class

End Namespace
