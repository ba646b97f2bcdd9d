' Pairs one employee with one language code and navigates to both the employee and the language.
Namespace Daltedex.Entities

    Public Class EmployeeLanguage

#Region "Columns"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property LanguageCode As String
#End Region

#Region "Navigation Properties"
        Public Overridable Property Employee As Employee
        Public Overridable Property Language As Language
#End Region

    End Class

End Namespace
