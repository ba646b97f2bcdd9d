' Extends the employee profile view of the same name in ReportViews with plain full and short name
' columns, plus Alternate text columns for unit, occupation, employment, personal, salary and bank
' names. The properties carry no logic and need no call order, so their content depends only on
' whatever code fills them. This class shares its base's name, unlike CustomEmployeeProfileView,
' so the Inherits line must keep the ReportViews qualification.
Imports Raldano.Daltedex.Persistence.Model

Namespace Daltedex.Business.Reports.CustomReport.Views
Public Class EmployeeProfileView
    Inherits Reports.ReportViews.EmployeeProfileView

    ''' <summary>
    ''' Only the full and short names get both a plain and an Alternate form here.
    ''' </summary>
    Public Property EmployeeFullName As String
    Public Property EmployeeFullNameAlternate As String
    Public Property EmployeeShortName As String
    Public Property EmployeeShortNameAlternate As String

    Public Property UnitNameAlternate As String
    Public Property OccupationNameAlternate As String
    'Cost Center
    Public Property Level1UnitNameAlternate As String
    Public Property Level2UnitNameAlternate As String
    Public Property Level3UnitNameAlternate As String
    Public Property EmployeeName1Alternate As String
    Public Property EmployeeName2Alternate As String
    Public Property EmployeeName3Alternate As String
    Public Property EmployeeName4Alternate As String

    'Employment
    Public Property TerminationReasonNameAlternate As String
    Public Property EmployeeStateNameAlternate As String
    Public Property EmployeeTypeNameAlternate As String

    'Personal
    Public Property GenderNameAlternate As String
    Public Property MaritalStatusNameAlternate As String
    Public Property NationalityNameAlternate As String
    Public Property ReligionNameAlternate As String

    'Salary
    Public Property GradeNameAlternate As String
    Public Property MIClassNameAlternate As String

    'BankInfo
    Public Property BankNameAlternate As String
    Public Property BankBranchNameAlternate As String
    Public Property CurrencyNameAlternate As String
    
End Class
End Namespace
