' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/SalaryEmployeeMovement.vb (the sibling line's report), in the Daltedex types.
Imports Raldano.Daltedex.Business.HR
Imports Raldano.Daltedex.Business.Reports.Views.Custom.HR.PersonalActionForm
Imports Raldano.Daltedex.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Entities
Namespace Daltedex.Business.Reports.CustomReport.DataSource
''' <summary>
''' Builds the salary movement report: one row per employee holding the latest salary increase, or a
''' row carrying only the current basic salary.
''' </summary>
Public Class SalaryEmployeeMovement
    Inherits Base.Daltedex

#Region "Constructor"
    Sub New(ByRef DataContextParameter As DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
        MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
    End Sub
#End Region


    ''' <summary>
    '''     Get data source for Setting Salary  report 
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function GetDataSource() As Object
        ' The property's employees are restricted to FilterView by cluster, property and employee
        ' number, the same keys the movement query joins on.
        Dim EmployeeList As List(Of Employee) = (From Employee In Me.ST.GetEmployees(Me.ClusterCode, Me.PropertyCode, True)
                                                 Join Filter In Me.FilterView On Employee.ClusterCode Equals Filter.ClusterCode And Employee.PropertyCode Equals Filter.PropertyCode And Employee.EmployeeNumber Equals Filter.EmployeeNumber
                                                 Select Employee).ToList()
        ' The movement rows come from GetSalaryMovementDataSource and are passed through
        ' GetLastMovementDataSource before the fallback rows are appended.
        Dim LastSalaryMovement As List(Of SalaryMovement) = GetLastMovementDataSource(Of SalaryMovement)(GetSalaryMovementDataSource())
        ' add employee with no salary movement 
        For Each item As Employee In EmployeeList
            ' Matching is by EmployeeNumber only. A filtered employee with no increase row falls
            ' through to the fallback.
            If Not LastSalaryMovement.Any(Function(x) x.EmployeeNumber = item.EmployeeNumber) Then
                ' The fallback row sets only PreviousSalary, taken from CurrentBasicSalary.
                ' IncreaseAmount and NewSalary keep their defaults, and the date and reason stay
                ' empty.
                Dim SalaryMovementObject = New SalaryMovement With {
                    .ClusterCode = item.ClusterCode,
                    .PropertyCode = item.PropertyCode,
                    .EmployeeNumber = item.EmployeeNumber,
                    .PreviousSalary = CDec(item.CurrentBasicSalary)
                }
                LastSalaryMovement.Add(SalaryMovementObject)
            End If
        Next
        Return LastSalaryMovement
    End Function

    ''' <summary>
    ''' Movements are joined to FilterView and kept only when they carry an EmployeeMovementIncreas
    ''' part. Old salary, increase and new salary come from that part. The reason names are Nothing
    ''' when MovementReasonCode is Nothing.
    ''' </summary>
    Private Function GetSalaryMovementDataSource() As List(Of SalaryMovement)
        Dim SalaryList = (From HRMovement In Me.HR.GetEmployeeMovementsByPropertyCode(Me.ClusterCode, Me.PropertyCode)
                          Join Filter In Me.FilterView On HRMovement.ClusterCode Equals Filter.ClusterCode And HRMovement.PropertyCode Equals Filter.PropertyCode And HRMovement.EmployeeNumber Equals Filter.EmployeeNumber
                          Where HRMovement.EmployeeMovementIncreas IsNot Nothing
                          Select New SalaryMovement With {
                              .ClusterCode = HRMovement.ClusterCode,
                              .PropertyCode = HRMovement.PropertyCode,
                              .EmployeeNumber = HRMovement.EmployeeNumber,
                              .ReferanceNumber = HRMovement.ReferenceNumber,
                              .MovementReasonCode = HRMovement.MovementReasonCode,
                              .MovementReasonName = If(HRMovement.MovementReasonCode IsNot Nothing, HRMovement.MovementReason.MovementReasonName, Nothing),
                              .MovementReasonNameAlternate = If(HRMovement.MovementReasonCode IsNot Nothing, HRMovement.MovementReason.MovementReasonNameAlternate, Nothing),
                              .MovementDate = HRMovement.EmployeeMovementIncreas.StartDate,
                              .PreviousSalary = If(HRMovement.EmployeeMovementIncreas IsNot Nothing, HRMovement.EmployeeMovementIncreas.OldBasicSalary, New Decimal(0.0)),
                              .IncreaseAmount = If(HRMovement.EmployeeMovementIncreas IsNot Nothing, HRMovement.EmployeeMovementIncreas.IncreaseAmount, New Decimal(0.0)),
                              .NewSalary = If(HRMovement.EmployeeMovementIncreas IsNot Nothing, HRMovement.EmployeeMovementIncreas.NewBasicSalary, New Decimal(0.0))
                          }
                  ).ToList()
        Return SalaryList
    End Function

End Class
End Namespace
