' Bayan copy of the Daltedex report file Daltedex/Business/Reports/Views/BuiltIn/HR/Warning.vb (the sibling line's report base), in the Bayan types.
Namespace Bayan.Business.Reports.Views.BuiltIn.HR


   
    ''' <summary>
    ''' Standalone warning row that names the employee through its own ClusterCode, PropertyCode and
    ''' EmployeeNumber, with warning type and reason each held as code, name and alternate name.
    ''' </summary>
    Public Class Warning

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property WarningDate As Date
        Public Property WarningTypeCode As String
        Public Property WarningTypeName As String
        Public Property WarningTypeNameAlternate As String
        Public Property WarningReasonCode As String
        Public Property WarningReasonName As String
        Public Property WarningReasonNameAlternate As String
        ''' <summary>
        ''' WFRequestID is Nullable(Of Integer), the same type as Integer?, and reads Nothing when
        ''' left unset.
        ''' </summary>
        Public Property WFRequestID As Nullable(Of Integer)
        Public Property RequestByPropertyCode As String
        Public Property RequestedByEmployeeNumber As String
        Public Property WarningDescription As String


    End Class

End Namespace
