' The basic details of a back office mapping rule for a cluster and property: its ID and number,
' and collections of units, employee types, grades, occupations and employees, with one employee's
' profile details.
Namespace Bayan.Entities.Extensions.Views.Setup.BackOffice.Mapping
    Public Class BasicDetails
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property RuleID As Integer
        Public Property RuleNumber As Integer
        Public Property Unit_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property EmployeeType_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property Grade_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property Occupation_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        Public Property Employee_Collection As Raldano.Bayan.Entities.Extensions.Views.Setup.General.Item_Collection
        ''' <summary>
        ''' A single employee's profile details, kept separate from Employee_Collection.
        ''' </summary>
        Public Property Employee As Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile.BasicDetails
    End Class
End Namespace
