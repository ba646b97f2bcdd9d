' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/Setup/AdminUnit.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.Setup

    Public Class AdminUnit
        Public Property UnitID As Int32
        Public Property UnitCode As String
        Public Property RecordOrder As Int32?
        Public Property UnitLevel As Int32
        Public Property UnitName As String
        Public Property UnitNameAlternate As String
        ''' <summary>
        ''' Null means no parent ID; nothing here keeps it in step with ParentLevelUnit.
        ''' </summary>
        Public Property ParentUnitID As Int32?
        Public Property ParentLevelUnit As AdminUnit
    End Class

End Namespace
