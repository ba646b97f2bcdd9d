#Region " Imports "

Imports System
Imports System.Data.Objects
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions.Views
Imports Raldano.Daltedex.Interfaces.TK

#End Region

Namespace Daltedex.Business.TK.Reports

    Partial Public Module StaticReports

#Region "HijriMonth"
        ''' <summary>
        ''' Module property, so the value is shared by every caller in the process; setting it
        ''' changes it for all later readers.
        ''' </summary>
        Public Property HijriMonth As Integer = 4

#End Region

#Region "LandAndSeaMission"
        Public Property LandAndSeaMission As String

#End Region

#Region "OpenIncludeVacation"
        Public Property OpenIncludeVacation As IEnumerable(Of TKDailySheet)

#End Region

#Region "IsPrior"

        ''' <summary>
        ''' Returns True when Date1 with Time1 is not later than Date2 with Time2, so an equal date
        ''' and time counts as prior. Times are compared only when the dates are equal. The same
        ''' date at 08:00 and 08:00 gives True, while 08:01 against 08:00 gives False.
        ''' </summary>
        Public Function IsPrior(Date1 As Date, Time1 As String, Date2 As Date, Time2 As String) As Boolean


            If Date1 > Date2 Then
                Return False ' If the first date is after the second date
            ElseIf Date1 < Date2 Then
                Return True ' If the first date is before the second date
            Else
                ' Time strings are converted only in this branch, so an unreadable time matters
                ' only when the dates match.
                Dim time1Temp As TimeSpan = CTimeSpan(Time1)
                Dim time2Temp As TimeSpan = CTimeSpan(Time2)


                If time1Temp > time2Temp Then
                    Return False ' If the first Time same the second date but after the second time
                Else
                    Return True ' If the first Time same the second date but before the second time and also equal time
                End If
            End If

        End Function


#End Region

    End Module


End Namespace
