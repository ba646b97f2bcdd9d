Imports Raldano.Daltedex.Resources.LocalizationHelper
Namespace Daltedex.Entities.Extensions.Views.HR.Transactions

    ''' <summary>
    ''' A vacation record that inherits the employee's basic details, so each row carries its
    ''' employee's data. StartDate is required, but EndDate is nullable and may be absent.
    ''' BalanceBefore, VacationDays, BalanceAfter and CurrentBalance are Decimal, so fractional days
    ''' are allowed. They are plain stored values that this class never derives from one another, so
    ''' whoever fills them must keep them consistent. WFRequestID is nullable here, so a record
    ''' without a request holds Nothing rather than a number. AdjustmentFlag is a String kept
    ''' separately from the Boolean Adjustment, and nothing here ties the two together.
    ''' </summary>
    Public Class Vacation
        Inherits Views.HR.EmployeeProfile.BasicDetails

#Region "Properties"

        ''' <summary>
        ''' Gets or sets the vacation type code.
        ''' </summary>
        ''' <value>
        ''' The vacation type code.
        ''' </value>
        Public Property VacationTypeCode As String

        ''' <summary>
        ''' Gets or sets the name of the vacation type.
        ''' </summary>
        ''' <value>
        ''' The name of the vacation type.
        ''' </value>
        Public Property VacationTypeName As String

        ''' <summary>
        ''' Gets or sets the name of the vacation type alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the vacation type alternate.
        ''' </value>
        Public Property VacationTypeNameAlternate As String

        ''' <summary>
        ''' Gets or sets the accrued vacation.
        ''' </summary>
        ''' <value>
        ''' The accrued vacation.
        ''' </value>
        Public Property AccruedVacation As Boolean

        ''' <summary>
        ''' Gets or sets the adjustment.
        ''' </summary>
        ''' <value>
        ''' The adjustment.
        ''' </value>
        Public Property Adjustment As Boolean

        ''' <summary>
        ''' Gets or sets the start date.
        ''' </summary>
        ''' <value>
        ''' The start date.
        ''' </value>
        Public Property StartDate As Date

        ''' <summary>
        ''' Gets or sets the end date.
        ''' </summary>
        ''' <value>
        ''' The end date.
        ''' </value>
        Public Property EndDate As Date?

        ''' <summary>
        ''' Gets or sets the balance before.
        ''' </summary>
        ''' <value>
        ''' The balance before.
        ''' </value>
        Public Property BalanceBefore As Decimal

        ''' <summary>
        ''' Gets or sets the vacation days.
        ''' </summary>
        ''' <value>
        ''' The vacation days.
        ''' </value>
        Public Property VacationDays As Decimal

        ''' <summary>
        ''' Gets or sets the balance after.
        ''' </summary>
        ''' <value>
        ''' The balance after.
        ''' </value>
        Public Property BalanceAfter As Decimal

        ''' <summary>
        ''' Gets or sets the current balance.
        ''' </summary>
        ''' <value>
        ''' The current balance.
        ''' </value>
        Public Property CurrentBalance As Decimal

        ''' <summary>
        ''' Gets or sets the vacation description.
        ''' </summary>
        ''' <value>
        ''' The vacation description.
        ''' </value>
        Public Property VacationDescription As String

        ''' <summary>
        ''' Gets or sets a value indicating whether [added by system].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [added by system]; otherwise, <c>false</c>.
        ''' </value>
        Public Property AddedBySystem As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether [added by tk].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [added by tk]; otherwise, <c>false</c>.
        ''' </value>
        Public Property AddedByTK As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether [posted].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [posted]; otherwise, <c>false</c>.
        ''' </value>
        Public Property Posted As Boolean

        ''' <summary>
        ''' Gets or sets a value indicating whether [credit].
        ''' </summary>
        ''' <value>
        ''' <c>true</c> if [credit]; otherwise, <c>false</c>.
        ''' </value>
        Public Property Credit As Boolean

        ''' <summary>
        ''' Gets or sets the document number.
        ''' </summary>
        ''' <value>
        ''' The document number.
        ''' </value>
        Public Property DocumentNumber As String

        ''' <summary>
        ''' Gets or sets the adjustment flag.
        ''' </summary>
        ''' <value>
        ''' The adjustment flag.
        ''' </value>
        Public Property AdjustmentFlag As String

        ''' <summary>
        ''' Gets or sets the WF request ID.
        ''' </summary>
        ''' <value>
        ''' The WF request ID.
        ''' </value>
        Public Property WFRequestID As Integer?

#End Region

        Public Sub New()
        End Sub

        ''' <summary>
        ''' The view of one stored vacation, with the given number of days (the vacations list of a
        ''' year, HR.VacationQueries, passes the vacation's own days); the balances are left for the caller.
        ''' </summary>
        Public Sub New(ByVal EmployeeVacation As Raldano.Daltedex.Entities.EmployeeVacation, ByVal VacationDays As Decimal)
            ClusterCode = EmployeeVacation.ClusterCode
            PropertyCode = EmployeeVacation.PropertyCode
            EmployeeNumber = EmployeeVacation.EmployeeNumber
            If EmployeeVacation.Employee IsNot Nothing Then
                EmployeeShortName = EmployeeVacation.Employee.EmployeeShortName
                EmployeeStandardName = EmployeeVacation.Employee.EmployeeStandardName
                EmployeeFullName = EmployeeVacation.Employee.EmployeeFullName
                EmployeeShortNameAlternate = EmployeeVacation.Employee.EmployeeShortNameAlternate
                EmployeeStandardNameAlternate = EmployeeVacation.Employee.EmployeeStandardNameAlternate
                EmployeeFullNameAlternate = EmployeeVacation.Employee.EmployeeFullNameAlternate
            End If
            VacationTypeCode = EmployeeVacation.VacationTypeCode
            If EmployeeVacation.VacationType IsNot Nothing Then
                VacationTypeName = EmployeeVacation.VacationType.VacationTypeName
                VacationTypeNameAlternate = EmployeeVacation.VacationType.VacationTypeNameAlternate
                AccruedVacation = EmployeeVacation.VacationType.Accrued
            End If
            AdjustmentFlag = EmployeeVacation.AdjustmentFlag
            Adjustment = (EmployeeVacation.AdjustmentFlag = "A")
            StartDate = EmployeeVacation.StartDate
            EndDate = EmployeeVacation.EndDate
            Me.VacationDays = VacationDays
            VacationDescription = EmployeeVacation.VacationDescription
            AddedBySystem = EmployeeVacation.AddedBySystem
            AddedByTK = EmployeeVacation.AddedByTK
            Posted = EmployeeVacation.Posted
            Credit = EmployeeVacation.Credit
            DocumentNumber = EmployeeVacation.DocumentNumber
            WFRequestID = If(EmployeeVacation.WFRequestID.HasValue, CType(CInt(EmployeeVacation.WFRequestID.Value), Integer?), Nothing)
        End Sub

    End Class
    ''' <summary>
    ''' A warning record that inherits the warned employee's basic details. RequestedBy is a second,
    ''' separate BasicDetails instance and stays Nothing until assigned. WarningDocument is a byte
    ''' array that may be Nothing. Its type is held separately in WarningDocumentTypeCode, and this
    ''' class does not check that the two agree. WFRequestID is a non-nullable Integer here, unlike
    ''' on Vacation, so an unset value reads as 0 rather than Nothing.
    ''' </summary>
    Public Class Warning
        Inherits Views.HR.EmployeeProfile.BasicDetails


#Region "Properties"

        ''' <summary>
        ''' Gets or sets the warning ID.
        ''' </summary>
        ''' <value>
        ''' The warning ID.
        ''' </value>
        Public Property WarningID As Integer

        ''' <summary>
        ''' Gets or sets the warning date.
        ''' </summary>
        ''' <value>
        ''' The warning date.
        ''' </value>
        Public Property WarningDate As Date

        ''' <summary>
        ''' Gets or sets the warning type code.
        ''' </summary>
        ''' <value>
        ''' The warning type code.
        ''' </value>
        Public Property WarningTypeCode As String

        ''' <summary>
        ''' Gets or sets the name of the warning type.
        ''' </summary>
        ''' <value>
        ''' The name of the warning type.
        ''' </value>
        Public Property WarningTypeName As String

        ''' <summary>
        ''' Gets or sets the name of the warning type alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the warning type alternate.
        ''' </value>
        Public Property WarningTypeNameAlternate As String

        ''' <summary>
        ''' Gets or sets the warning reason code.
        ''' </summary>
        ''' <value>
        ''' The warning reason code.
        ''' </value>
        Public Property WarningReasonCode As String

        ''' <summary>
        ''' Gets or sets the name of the warning reason.
        ''' </summary>
        ''' <value>
        ''' The name of the warning reason.
        ''' </value>
        Public Property WarningReasonName As String

        ''' <summary>
        ''' Gets or sets the name of the warning reason alternate.
        ''' </summary>
        ''' <value>
        ''' The name of the warning reason alternate.
        ''' </value>
        Public Property WarningReasonNameAlternate As String

        ''' <summary>
        ''' Gets or sets the warning document.
        ''' </summary>
        ''' <value>
        ''' The warning document.
        ''' </value>
        Public Property WarningDocument As Byte()

        ''' <summary>
        ''' Gets or sets the warning document type code.
        ''' </summary>
        ''' <value>
        ''' The warning document type code.
        ''' </value>
        Public Property WarningDocumentTypeCode As String

        ''' <summary>
        ''' Gets or sets the warning description.
        ''' </summary>
        ''' <value>
        ''' The warning description.
        ''' </value>
        Public Property WarningDescription As String

        ''' <summary>
        ''' Gets or sets the WF request ID.
        ''' </summary>
        ''' <value>
        ''' The WF request ID.
        ''' </value>
        Public Property WFRequestID As Integer

#End Region

#Region "Associations"

        ''' <summary>
        ''' Gets or sets the requested by.
        ''' </summary>
        ''' <value>
        ''' The requested by.
        ''' </value>
        Public Property RequestedBy As Views.HR.EmployeeProfile.BasicDetails

#End Region

    End Class

End Namespace
