' Holds an employee's job-related settings as plain auto-properties with no behaviour of their
' own; CompanyMobile is a Boolean flag beside MobileNumber, and nothing in the class links the
' two.
Imports Raldano.Core
Imports Raldano.Core.DataPortability

Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

#Region "JobDetails"

    Public Class JobDetails

#Region "Declarations"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property HireSourceCode As String
        Public Property HirePointCode As String
        Public Property CompanyMobile As Boolean
        Public Property MobileNumber As String

#End Region

    End Class

#End Region

End Namespace
