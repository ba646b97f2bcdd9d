' Daltedex copy of the Bayan report file Bayan/Business/Reports/CustomReport/DataSource/EmployeeCareerMovement.vb (the sibling line's report), in the Daltedex types.
Namespace Daltedex.Business.Reports.CustomReport.DataSource
    ''' <summary>
    ''' Passes its arguments to the base class and adds no data query.
    ''' </summary>
    Public Class EmployeeCareerMovement
        Inherits Base.Daltedex

        Public Sub New(ByRef DataContextParameter As EntityFramework.DaltedexEntities, ByRef CommonVeriablesParameter As CommonVeriables, ByRef Lexicon As Lexicon)
            MyBase.New(DataContextParameter, CommonVeriablesParameter, Lexicon)
        End Sub

        ''' <summary>
        ''' The career movements of the employees in FilterView: each one's unit, occupation, grade and salary
        ''' movements, as the movement data sources beside this one give them, in one list of rows.
        ''' </summary>
        Public Overrides Function GetDataSource() As Object
            Dim Result As New List(Of Object)
            For Each Source As Base.Daltedex In {CType(New UnitEmployeeMovement(DataContext, CommonVeriables, Lexicon), Base.Daltedex),
                                              New OccupationEmployeeMovement(DataContext, CommonVeriables, Lexicon),
                                              New GradeEmployeeMovement(DataContext, CommonVeriables, Lexicon),
                                              New SalaryEmployeeMovement(DataContext, CommonVeriables, Lexicon)}
                Source.FilterView = FilterView
                Result.AddRange(CType(Source.DataSource, IEnumerable).Cast(Of Object)())
            Next
            Return Result
        End Function
    End Class

End Namespace
