' Plain data shapes for employee records carried in workflow requests: official documents,
' dependants and their documents, degrees, languages, previous jobs and summary details. They hold
' no logic and do not refer to one another, and their nullable dates stand for values not given.
Namespace Bayan.Entities.Extensions.WFRequests

#Region "Emp Data Extension"

    Public Class OfficialDocuments

        Public Property DocumentTypeCode As String
        Public Property DocumentNumber As String
        Public Property ExpiryDate As Date?
        Public Property IssueDate As Date?
        Public Property IssuePlace As String

    End Class

    ''' <summary>
    ''' Same fields as OfficialDocuments plus DependantNumber, which ties each document to one
    ''' dependant.
    ''' </summary>
    Public Class DependantOfficialDocuments

        Public Property DependantNumber As Integer
        Public Property DocumentTypeCode As String
        Public Property DocumentNumber As String
        Public Property ExpiryDate As Date?
        Public Property IssueDate As Date?
        Public Property IssuePlace As String

    End Class

    Public Class EmployeeDependants

        Public Property DependantTypeCode As String
        Public Property DependantName As String
        Public Property DependantNameAlternate As String
        Public Property BirthPlace As String
        Public Property NationalNumber As String
        Public Property SchoolTypeCode As String
        Public Property BirthDate As Date?
        Public Property InformDate As Date?

    End Class

    ''' <summary>
    ''' DegreeYear is a plain Integer, so an unset year reads as 0 rather than nothing.
    ''' </summary>
    Public Class EmployeeDegrees

        Public Property DegreeYear As Integer
        Public Property CountryCode As String
        Public Property DegreeCode As String
        Public Property Specialty As String
        Public Property Institute As String

    End Class

    Public Class EmployeeLanguages

        Public Property LanguageCode As String

    End Class

    ''' <summary>
    ''' Either date may be left empty, since both are nullable.
    ''' </summary>
    Public Class EmployeePrevJobs
        Public Property StartDate As Date?
        Public Property EndDate As Date?
        Public Property Employer As String
        Public Property Occupation As String
        Public Property TerminationReason As String

    End Class

    Public Class EmployeeDetails

        Public Property EmployeeName As String
        Public Property EmployeeNumber As String
        Public Property EmployeeProperty As String
        Public Property EmployeeCluster As String
        Public Property OverTimeValue As String

    End Class

    ''' <summary>
    ''' Holds exactly the same five string properties as EmployeeDetails, OverTimeValue included as
    ''' text, so values copy across one by one.
    ''' </summary>
    Public Class EmployeeSubDetails

        Public Property EmployeeName As String
        Public Property EmployeeNumber As String
        Public Property EmployeeProperty As String
        Public Property EmployeeCluster As String
        Public Property OverTimeValue As String

    End Class

#End Region

End Namespace
