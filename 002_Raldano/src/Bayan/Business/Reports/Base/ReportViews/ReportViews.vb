' Bayan copy of the Daltedex report file Daltedex/Business/Reports/ReportViews/ReportViews.vb (the sibling line's report base), in the Bayan types.
Imports Raldano.Bayan.Business.HR
Namespace Bayan.Business.Reports.ReportViews

#Region "HR"


    ''' <summary>
    ''' A dependant row keyed by cluster, property, employee number and DependantNumber. Like the
    ''' other classes in this HR region, it repeats those key fields itself instead of inheriting
    ''' EmployeeBaseView.
    ''' </summary>
    Public Class EmployeeDependantView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property DependantNumber As Integer
        Public Property DependantName As String
        Public Property BirthDate As Date
        Public Property BirthPlace As String
        ''' <summary>
        ''' CoveredByMedicalInsurance is a nullable Boolean, so an unset value is kept apart from
        ''' False.
        ''' </summary>
        Public Property CoveredByMedicalInsurance As Boolean?

    End Class

    Public Class EmployeePreviousJobsView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property Employer As String
        Public Property StartDate As Date
        ''' <summary>
        ''' EndDate is nullable while StartDate is not, so a job with no end date keeps EndDate as
        ''' Nothing.
        ''' </summary>
        Public Property EndDate As Date?
        Public Property Occupation As String
        Public Property TerminationReason As String

    End Class
    Public Class EmployeeRecognitionsView

        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property RecognitionDate As Date
        Public Property RecognitionNumber As String
        Public Property RecognitionReasonName As String
    End Class

    Public Class EmployeeWarningsView
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property WarningDate As Date
        Public Property WarningNumber As String
        Public Property WarningTypeName As String
        Public Property WarningReasonName As String
    End Class


#End Region


#Region "Reports H.R"


    ''' <summary>
    ''' One career movement per row: a numeric type ID beside its TypeName text, the previous and
    ''' new state names, and a Promotion flag, on top of the EmployeeBaseView keys.
    ''' </summary>
    Public Class EmployeeCareerMovementsView
        Inherits EmployeeBaseView

        Public Property MovmentTypeID As Integer
        Public Property TypeName As String
        Public Property MovementDate As Date
        Public Property PreviousStateName As String
        Public Property NewStateName As String
        Public Property Promotion As Boolean

    End Class

    Public Class EmployeeOfficialDocumentView
        Inherits EmployeeBaseView

        Public Property DocumentTypeName As String
        Public Property DocumentNumber As String
        Public Property IssuePlace As String
        ''' <summary>
        ''' IssueDate and ExpiryDate are both nullable, so a document without either date keeps
        ''' Nothing instead of a default date.
        ''' </summary>
        Public Property IssueDate As Date?
        Public Property ExpiryDate As Date?
    End Class

    ''' <summary>
    ''' Unlike EmployeeProfileEducationView, which holds only the key fields and degree text, this
    ''' carries the full EmployeeView plus the degree document's bytes and its type string.
    ''' </summary>
    Public Class EmployeeEducationView
        Inherits EmployeeView


        Public Property DegreeCode As String
        Public Property DegreeYear As Integer
        Public Property CountryCode As String
        Public Property CountryName As String
        Public Property DegreeDocument As Byte()
        Public Property DegreeDocumentType As String
        Public Property Institute As String
        Public Property Specialty As String
        Public Property DegreeName As String

    End Class


    Public Class EmployeesBornInAMonthView
        Inherits EmployeeView

        Public Property BirthDate As Date
        Public Property BirthDateValue As Date
    End Class

    Public Class EmployeesCustodyReportView
        Inherits EmployeeView

        Public Property CustodyItem As String
        Public Property CustodyDate As Date
        Public Property Notes As String
        ''' <summary>
        ''' TurnInDate and Lost are nullable, so each can be left unset for a custody item.
        ''' </summary>
        Public Property TurnInDate As Date?
        Public Property Lost As Boolean?

    End Class
    Public Class EmployeePreviousJobReportView
        Inherits EmployeeView

        Public Property EndDate As Date?
        Public Property Employer As String
        Public Property Occupation As String
        Public Property TerminationReason As String

    End Class
    Public Class NewEmployeeReportView
        Inherits EmployeeView


        Public Property Occupation As String
        ''' <summary>
        ''' BasicSalary is nullable, and DecimalFormat and CurrencyName travel with it so the amount
        ''' can be shown in its own currency.
        ''' </summary>
        Public Property BasicSalary As Decimal?
        Public Property DecimalFormat As String
        Public Property CurrencyName As String

    End Class

    ''' <summary>
    ''' One band of a headcount-by-income table, holding the two limits, a Decimal Rank and an
    ''' Integer count. Unlike the other views here, it inherits nothing and carries no employee
    ''' keys.
    ''' </summary>
    Public Class HeadCountByAverageIncomeReportView
        Public Property LowerLimit As Decimal
        Public Property UpperLimit As Decimal
        Public Property Rank As Decimal
        Public Property EmployeesCount As Integer
    End Class

#End Region

End Namespace
