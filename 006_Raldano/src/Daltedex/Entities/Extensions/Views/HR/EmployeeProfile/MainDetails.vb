' Carries an employee's main HR profile record as a plain data holder with no logic: identity
' codes, four name parts with their Alternate counterparts, position, pay, personal data and a
' photo. The four nested detail objects are created along with each instance, so they are not
' Nothing on a fresh record.
Imports Raldano.Core
Imports Raldano.Core.DataPortability

Namespace Daltedex.Entities.Extensions.Views.HR.EmployeeProfile

#Region "MainDetails"

    Public Class MainDetails

#Region "Declarations"
        Public Property ClusterCode As String
        Public Property PropertyCode As String
        Public Property EmployeeNumber As String
        Public Property EmployeeName1 As String
        Public Property EmployeeName2 As String
        Public Property EmployeeName3 As String
        Public Property EmployeeName4 As String
        Public Property EmployeeName1Alternate As String
        Public Property EmployeeName2Alternate As String
        Public Property EmployeeName3Alternate As String
        Public Property EmployeeName4Alternate As String
        Public Property EmployeeTypeCode As String
        Public Property UnitID As Integer
        Public Property OccupationCode As String
        Public Property GradeCode As String
        ''' <summary>
        ''' StartDate, CorporateStartDate and BirthDate are not nullable, so an unset one holds the
        ''' default Date value, while LevelStartDate and TerminationDate use Nothing for no value.
        ''' </summary>
        Public Property StartDate As Date
        Public Property CorporateStartDate As Date
        Public Property LevelStartDate As Nullable(Of Date)
        Public Property CurrencyCode As String
        ''' <summary>
        ''' The salaries and the points are Decimal, which keeps base-ten amounts exact where Double
        ''' would round.
        ''' </summary>
        Public Property StartBasicSalary As Decimal
        Public Property CurrentBasicSalary As Decimal
        Public Property BirthDate As Date
        Public Property BirthPlace As String
        Public Property GenderCode As String
        Public Property MaritalStateCode As String
        Public Property ReligionCode As String
        Public Property ServiceChargePoints As Decimal
        ''' <summary>
        ''' Raw image bytes; the array stays Nothing until one is assigned.
        ''' </summary>
        Public Property EmployeePhoto As Byte()
        Public Property SalutaionCode As String
        Public Property Foreigner As Boolean

        ''' <summary>
        ''' The New initializer gives every MainDetails its own instance of each nested object, so
        ''' records do not share them.
        ''' </summary>
        Public Property IndemnityDetails As New IndemnityDetails
        Public Property TicketDetails As New TicketDetails
        Public Property AttendanceDetails As New AttendanceDetails
        Public Property ContractDetails As New ContractDetails
        Public Property TerminationDate As Nullable(Of Date)
        Public Property InterfaceCode As String

#End Region

    End Class

#End Region

End Namespace
