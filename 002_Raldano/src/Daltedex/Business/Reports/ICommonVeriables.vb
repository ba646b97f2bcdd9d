' Declares the read-only context that report code reads: cluster, property, user, session, how
' names are displayed, and an employee number. Every member is get-only, so an implementer
' supplies the values without exposing setters.
Namespace Daltedex.Business.Reports
    Public Interface ICommonVeriables

        ReadOnly Property ClusterCode As String
        ReadOnly Property PropertyCode As String
        ReadOnly Property UserID As Integer
        ReadOnly Property SessionID As String
        ReadOnly Property DisplayAlternateNames As Boolean
        ReadOnly Property EmployeeNamesMode As Entities.Extensions.Constants.EmployeeNamesModeEnum
        ReadOnly Property EmployeeNumber As String
    End Interface
End Namespace
