' Builds a single-row DataTable named "AdminUnitLevelName" from the current cluster and property's
' admin unit levels, in the order ST.GetAdminUnitLevels returns them. Each level adds a column
' named after its LevelName, and a second column named after LevelNameAlternate when that is not
' empty. The one row holds the same strings as the column names, in the same order.
Imports Raldano.Bayan.Business.Reports.CustomReport.DataSource.Base
Imports Raldano.Bayan.EntityFramework
Namespace Bayan.Business.Reports.CustomReport.DataSource
    Public Class AdminUnitLevelName
        Inherits Base.Bayan


        Public Sub New(ByRef DataContextParameter As BayanEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub
        Public Overrides Function GetDataSource() As Object
            Dim AdminUnitLevels As List(Of Entities.AdminUnitLevel) = ST.GetAdminUnitLevels(ClusterCode, PropertyCode).ToList()
            Dim myTable As New DataTable()
            myTable.TableName = "AdminUnitLevelName"

            Dim s() As Integer = AdminUnitLevels.Select(Function(x) x.LevelNumber).ToArray()

            For i As Integer = 0 To AdminUnitLevels.Count - 1
                ' Add column for the level name
                Dim dc1 As DataColumn = New DataColumn(AdminUnitLevels(i).LevelName, GetType(System.String))
                ' DataColumnCollection rejects duplicate column names, so two levels sharing a
                ' name (or a name equal to another level's alternate) make this Add throw.
                myTable.Columns.Add(dc1)

                If Not String.IsNullOrEmpty(AdminUnitLevels(i).LevelNameAlternate) Then
                    Dim dc As DataColumn = New DataColumn(AdminUnitLevels(i).LevelNameAlternate, GetType(System.String))
                    myTable.Columns.Add(dc)
                End If

            Next

            ' The value array is sized from the columns built above, so this loop must apply
            ' exactly the same alternate-name test as the first loop. Example: levels A (no
            ' alternate) and B (alternate B2) give 3 columns and fill a(0)=A, a(1)=B, a(2)=B2,
            ' leaving k = 3.
            Dim a As Object() = New Object(myTable.Columns.Count - 1) {}
            Dim k As Integer = 0
            For j As Integer = 0 To AdminUnitLevels.Count - 1
                a(k) = AdminUnitLevels(j).LevelName
                k += 1

                If Not String.IsNullOrEmpty(AdminUnitLevels(j).LevelNameAlternate) Then
                    a(k) = AdminUnitLevels(j).LevelNameAlternate
                    k += 1
                End If
            Next

            Dim myRow As DataRow = myTable.NewRow()
            myRow.ItemArray = a
            myTable.Rows.Add(myRow)

            Return myTable
        End Function
    End Class

End Namespace
