' Runs UpdateEmployeeDailySheet over the daily attendance sheets of one property that are neither
' approved nor posted within a date range. SetAttendenceSheetProperities first stores its
' arguments in class-level fields shared with the rest of the partial class, loads the property
' and builds the record store. It then selects the matching sheets, passes each one on, and
' optionally commits.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.ExtensionMethods
Imports Raldano.Bayan.Persistence
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Bayan.UseCaseIntField
Imports Raldano.Bayan.Base.DateExtension
Imports Raldano.Bayan.UseCaseShrField
Imports Raldano.Bayan.Enums
Imports Raldano.Bayan.Enums.ErrorCode
Imports Raldano.Bayan.Enums.TK
Imports System.Data.Entity
Imports Raldano.Bayan.Base.ApplicationSettings
Imports Raldano.Bayan.ExtensionMethods.TK
Imports Raldano.Bayan.Business.TK
Imports Raldano.Bayan.Persistence.Extensions
Imports Raldano.Bayan.Base.RaldanoConfig.STAppSettings
Imports Raldano.Bayan.Base.RaldanoConfig.TKAppSettings

Namespace Bayan.Business.TK
Partial Class TK
    Inherits BusinessManagerBase
    Implements Interfaces.TK.ITK

#Region "Declare Ctor"
    Dim AttendenceRecordsdb As TKRecordPrst
#End Region

    ''' <summary>
    ''' These fields are overwritten on every call, so they describe only the most recent sheet run.
    ''' </summary>
    Dim CurrentProperty As Entities.Property
    Dim ClusterCode_, PropertyCode_ As String
    Dim DateFrom_, DateTo_ As Date
    Dim PayMonth_, EmployeeNumber_ As String
    Dim EmployeesList_ As List(Of String)
    Public Sub SetAttendenceSheetProperities(ClusterCode As String,
                                             PropertyCode As String,
                                             PayMonth As String,
                                             DateFrom As Date, DateTo As Date,
                                             Optional EmployeeNumber As String = Nothing,
                                             Optional EmployeeList As List(Of String) = Nothing,
                                             Optional Commit As Boolean = True) Implements Interfaces.TK.ITK.SetAttendenceSheetProperities
        Dim Now As Date = Date.Now
        ' SingleOrDefault leaves CurrentProperty as Nothing when no property matches, and throws
        ' if more than one matches.
        CurrentProperty = (From i In New PropertyPrst(DataContext).GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode).SingleOrDefault
        Dim TKDailySheetdb = New TKDailySheetPrst(DataContext)
        Dim TKDailySheetList As List(Of Entities.TKDailySheet)
        EmployeesList_ = EmployeeList

        ' A new record store is built on each call, over the same DataContext as the sheet store.
        AttendenceRecordsdb = New TKRecordPrst(DataContext)

        ClusterCode_ = ClusterCode
        PropertyCode_ = PropertyCode
        DateFrom_ = DateFrom
        DateTo_ = DateTo
        PayMonth_ = PayMonth
        EmployeeNumber_ = EmployeeNumber
        SetCommonVeriables()

        ' A non-Nothing EmployeeList takes precedence, so EmployeeNumber is ignored whenever a
        ' list is passed.
        If EmployeeList IsNot Nothing Then
            TKDailySheetList = (From i In TKDailySheetdb.GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.TKDate >= DateFrom AndAlso i.TKDate <= DateTo AndAlso i.Approved = False AndAlso i.Posted = False) AndAlso EmployeeList.Contains(i.EmployeeNumber) Select i).ToList
        Else
            ' In VB, a String compared with = to Nothing is also True for "", so a missing or
            ' empty EmployeeNumber selects every employee. Both date bounds are inclusive: a range
            ' of 1 to 31 keeps sheets dated on both the 1st and the 31st.
            TKDailySheetList = (From i In TKDailySheetdb.GetAll Where (i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.TKDate >= DateFrom AndAlso i.TKDate <= DateTo AndAlso i.Approved = False AndAlso i.Posted = False) AndAlso If(EmployeeNumber = Nothing, True, i.EmployeeNumber = EmployeeNumber) Select i).ToList
        End If

        For Each Item In TKDailySheetList
            UpdateEmployeeDailySheet(Item)
        Next
        ' Passing False leaves saving the updated sheets to the caller.
        If Commit Then TKDailySheetdb.Commit()
        Dim Now2 As Date = Date.Now
        Dim ExecutionTime As Double = (Now2 - Now).TotalSeconds
    End Sub
End Class
End Namespace
