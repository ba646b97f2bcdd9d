' Extends UnifiedSocialSecurityView with the extra personal, employment and family fields that a
' subscription form needs. It is a data holder with no methods.
Imports System.ComponentModel.DataAnnotations.Schema

Namespace Daltedex.Business.Reports.ReportViews
    Public Class SSSubscriptionFormView
        Inherits UnifiedSocialSecurityView


        Public Property OccupationCode As String
        Public Property OccupationName As String
        Public Property DegreeName As String
        Public Property City As String
        Public Property HomePhone As String
        Public Property POBOX As String
        Public Property PostalCode As String


        Public Property CurrencyDecimal As Integer

        'Employment Information
        Public Property LastEmployer As String


        'Social Security Information
        Public Property BirthDate As Date
        ''' <summary>
        ''' These day, month and year parts are stored apart from BirthDate and are not kept in step
        ''' with it, so the filling code must set both.
        ''' </summary>
        Public Property BirthDay As Integer
        Public Property BirthMonth As Integer
        Public Property BirthYear As Integer

        ''' <summary>
        ''' The enrollment date exists only as separate integers, and each part stays zero if never
        ''' assigned.
        ''' </summary>
        Public Property SSEnrollmentDateDay As Integer
        Public Property SSEnrollmentDateMonth As Integer
        Public Property SSEnrollmentDateYear As Integer

        'Family
        Public Property MotherName As String


    End Class
End Namespace
