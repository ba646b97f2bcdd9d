' Part of the TK business manager that clears per-session filter rows and queries allowance rows.
' ClearFilterTables goes through seven filter tables. For each one it builds a persistence object
' on the shared DataContext, picks the rows whose SessionID equals the given value, and deletes
' them. A single SaveChanges follows the last table. GetAllowancesArrays builds a filtered query
' over the allowances table without running it. Both methods use the inherited DataContext, so
' their deletions and queries go through the same context.
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Interfaces.TK
Imports System.Data.Entity
Imports System.Linq
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.Persistence.DBContext
Imports Raldano.Daltedex.Interfaces


Namespace Daltedex.Business.TK

    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

#Region "Utils Table"

        ''' <summary>
        ''' تنظيف وحذف بيانات المنشأة الحالية عند إعادة استعادة بيانات من منشأة أخرى
        ''' </summary>
        ''' <param name="SeesionID">كود المنشأة الحالية</param>
        Public Sub ClearFilterTables(ByVal SeesionID As String) Implements ITK.ClearFilterTables

            'AdminUnitsArray
            Dim _AdminUnitsArrayPrst As New AdminUnitsArrayPrst(DataContext)
            ' ToList copies the matching rows before the loop, so deleting inside the loop never
            ' changes the sequence being enumerated. A session with no rows gives an empty list,
            ' and nothing is deleted.
            For Each i As AdminUnitsArray In (From p In _AdminUnitsArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                ' Each delete passes False. The method's only explicit commit is the SaveChanges
                ' after the last table.
                _AdminUnitsArrayPrst.Delete(i, False)
            Next

            'EmployeeTypesArray
            Dim _EmployeeTypesArrayPrst As New EmployeeTypesArrayPrst(DataContext)
            For Each i As EmployeeTypesArray In (From p In _EmployeeTypesArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _EmployeeTypesArrayPrst.Delete(i, False)
            Next


            'VacationTypesArray
            Dim _VacationTypesArrayPrst As New VacationTypesArrayPrst(DataContext)
            For Each i As VacationTypesArray In (From p In _VacationTypesArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _VacationTypesArrayPrst.Delete(i, False)
            Next

            'EmployeesArray
            Dim _EmployeesArrayPrst As New EmployeesArrayPrst(DataContext)
            For Each i As EmployeesArray In (From p In _EmployeesArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _EmployeesArrayPrst.Delete(i, False)
            Next

            'DependantTypesArray
            Dim _DependantTypeArrayPrst As New DependantTypeArrayPrst(DataContext)
            For Each i As DependantTypesArray In (From p In _DependantTypeArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _DependantTypeArrayPrst.Delete(i, False)
            Next

            'BankBranchesArray
            Dim _BankBranchesArrayPrst As New BankBranchesArrayPrst(DataContext)
            For Each i As BankBranchesArray In (From p In _BankBranchesArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _BankBranchesArrayPrst.Delete(i, False)
            Next

            'AuditLogTablesArray
            Dim _AuditLogTablesArrayPrst As New AuditLogTablesArrayPrst(DataContext)
            ' Audit log rows are cleared by the same session rule as the other filter tables.
            For Each i As AuditLogTablesArray In (From p In _AuditLogTablesArrayPrst.GetAll _
                                          Where p.SessionID = SeesionID).ToList
                _AuditLogTablesArrayPrst.Delete(i, False)
            Next

            ' Runs once after every loop, so the removals from all seven tables are written in one
            ' call.
            DataContext.SaveChanges()

        End Sub

#End Region

#Region "Allowances & Deduction"

        ''' <summary>
        ''' الحصول على بنود البدلات والأستقطاعات لمنشئة معينة
        ''' </summary>
        ''' <param name="ClusterCode">رمز المجمع</param>
        ''' <param name="PropertyCode">رمز المنشأة</param>
        ''' <param name="SessionID">رمز الجلسة أو رمز المستخدم</param>
        Public Function GetAllowancesArrays(ByVal ClusterCode As String, _
                        ByVal PropertyCode As String, _
                        ByVal SessionID As String) _
                        As IQueryable(Of AllowancesArray) _
                        Implements ITK.GetAllowancesArrays

            ' Built on the same DataContext, so the returned query is evaluated against that
            ' context when enumerated.
            Dim _AllowancesArrayPrst As AllowancesArrayPrst = New AllowancesArrayPrst(DataContext)
            ' All three values must match. For example, a row is returned only if its ClusterCode,
            ' PropertyCode and SessionID all equal the arguments, and an unknown session yields an
            ' empty sequence. The query runs only when the caller enumerates it.
            Return _AllowancesArrayPrst.GetAll().Where(Function(i) (i.ClusterCode = ClusterCode _
                                                                    AndAlso i.PropertyCode = PropertyCode) _
                                                           AndAlso i.SessionID = SessionID)

        End Function

#End Region

    End Class

End Namespace
