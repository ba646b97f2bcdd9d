' Builds and reads time-keeping records through TKRecordPrst over the shared DataContext.
' GetOpenedTKRecords loads a cluster's unclosed records as fresh copies with an empty ChangeType.
' GetTkNewRecord builds a new record marked "I", closed only when it already has an end.
' GetEndDateOfLastRecord finds the end date of a matching record that starts on or after a given
' date, returning Date.MinValue when none exists. None of these helpers saves changes to the
' context.
Imports System.Data.Entity
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Core.Framework.Persistence.DbCxt
Imports Raldano.Bayan.Persistence.DBContext

Namespace Bayan.Business.TK
    Partial Public Class TK
        Inherits Base.BusinessManagerBase
        Implements ITK

        Private Function GetEndDateOfLastRecord(ClusterCode As String, PropertyCode As String, EmployeeNumber As String,
                                                  TransTypeCode As String, StartDate As Date) As Date
            Dim EndDate As Date
            Dim TKRs As New TKRecordPrst(DataContext)

            ' A record qualifies only if it starts on or after StartDate and has a real end date
            ' later than StartDate. No ordering is applied, so when several match, whichever row
            ' the query yields first supplies the end date.
            Dim TKRecord = TKRs.GetAll.FirstOrDefault(Function(i) i.ClusterCode = ClusterCode AndAlso
                                                      i.PropertyCode = PropertyCode AndAlso
                                                      i.TransTypeCode = TransTypeCode AndAlso
                                                      i.EmployeeNumber = EmployeeNumber AndAlso
                                                      i.StartDate >= StartDate AndAlso
                                                      i.EndDate > StartDate And
                                                      i.EndDate <> Date.MinValue)

            If TKRecord IsNot Nothing Then
                EndDate = CDate(TKRecord.EndDate)
            Else
                ' Assigning Nothing to a Date yields Date.MinValue: no such record.
                EndDate = Nothing
            End If

            Return EndDate
        End Function

        Private Function GetOpenedTKRecords(ClusterCode As String) As List(Of TKRecords)
            Dim TKRecords As List(Of TKRecords)

            Dim TKRs As New TKRecordPrst(DataContext)
            ' Closed = false keeps only records still open. The cluster is the only other filter,
            ' so every property and employee in it is returned.
            Dim rtkrecords = TKRs.GetAll.Where(function (i) i.ClusterCode = ClusterCode AndAlso i.Closed = false)
            ' Each row is copied into a new TKRecords rather than returned as is. Device numbers
            ' pass through CInt and back to text, so a stored "007" comes out as "7". RecordType,
            ' TKNumber and Closed are not copied. ChangeType is left empty, unlike the "I" that
            ' GetTkNewRecord sets.
            TKRecords = rtkrecords.Select(function (i) New TKRecords With
                                       {.ClusterCode = i.ClusterCode,
                                        .PropertyCode = i.PropertyCode,
                                        .VacationTypeCode = i.VacationTypeCode,
                                        .EmployeeNumber = i.EmployeeNumber,
                                        .EndDate = i.EndDate,
                                        .EndDeviceNumber = CStr(CInt(i.EndDeviceNumber)),
                                        .StartDate = i.StartDate,
                                        .StartDeviceNumber = CStr(CInt(i.StartDeviceNumber)),
                                        .TransTypeCode = i.TransTypeCode,
                                        .ChangeType = ""
                 }).ToList
            Return TKRecords
        End Function

        Private Function GetTkNewRecord(ClusterCode As String, PropertyCode As String, TKNumber As String, EmployeeNumber As String, StartDate As Date, EndDate As Date,
                                        StartDeviceNumber As String, EndDeviceNumber As String, RecordType As String, InRecordCode As String, OutRecordCode As String,
                                        TKInterfacesLeaves As List(Of TKInterfaceLeaf), IsFullRecord As Boolean, DefaultDateOutToDateIn As Boolean, ByRef Leave As Boolean) As TKRecords
            Dim TKR As New TKRecords
            ' Leave starts True and is cleared only when RecordType equals the in or out code. The
            ' caller therefore also gets True when no leave mapping matched at all.
            Leave = True
            Log.WriteEntry("Start", 1)
            Log.WriteEntry("Make new TK Record with ClusterCode = " & ClusterCode & ", PropertyCode = " & PropertyCode & ", EmployeeNumber = " & EmployeeNumber &
                           ", StartDate = " & StartDate.ToString & ", EndDate = " & EndDate.ToString & ", StartDeviceNumber = " & StartDeviceNumber &
                           ", EndDeviceNumber = " & EndDeviceNumber & ", RecordType = " & RecordType & ", InRecordCode = " & InRecordCode & ", OutRecordCode = " & OutRecordCode &
                           ", TKInterfacesLeaves count = " & If(TKInterfacesLeaves Is Nothing, 0, TKInterfacesLeaves.Count) & ", IsFullRecord = " & IsFullRecord &
                           ", DefaultDateOutToDateIn = " & DefaultDateOutToDateIn & ", Leave = " & Leave)
            With TKR
                .ClusterCode = ClusterCode
                .PropertyCode = PropertyCode
                .EmployeeNumber = EmployeeNumber
                .StartDate = StartDate
                If IsFullRecord Then
                    If DefaultDateOutToDateIn Then
                        ' Keeps the calendar day of StartDate and only the time of EndDate. A
                        ' start at 22:00 with an end at 06:00 the next morning gives an end at
                        ' 06:00 on the start day, earlier than the start itself.
                        Dim NewDateONLY As New Date(StartDate.Year, StartDate.Month, StartDate.Day, EndDate.Hour, EndDate.Minute, EndDate.Second)
                        .EndDate = NewDateONLY
                    Else
                        .EndDate = EndDate
                    End If
                    ' IIf maps a Nothing or empty device number to an empty string, so the field
                    ' never holds Nothing.
                    .EndDeviceNumber = IIf(String.IsNullOrEmpty(EndDeviceNumber), "", EndDeviceNumber)
                Else
                    ' Not a full record, so the record stays open with no end and no end device.
                    .EndDate = Nothing
                End If
                .StartDeviceNumber = IIf(String.IsNullOrEmpty(StartDeviceNumber), "", StartDeviceNumber)
                ' The in code is tested first, so if the in and out codes are equal the record is
                ' treated as an in record. Both kinds get TransTypeCode "A".
                If RecordType = InRecordCode Then
                    .RecordType = InRecordCode
                    .TransTypeCode = "A"
                    Leave = False
                ElseIf RecordType = OutRecordCode Then
                    .RecordType = OutRecordCode
                    .TransTypeCode = "A"
                    Leave = False
                End If
                ' Count is used as a Boolean, so any non-zero count enters. The list must not be
                ' Nothing whenever RecordType matched neither code. Leave entries are searched by
                ' in code before out code. The first match sets TransTypeCode "L" and its vacation
                ' type. With no match, RecordType and TransTypeCode stay unset.
                If Leave AndAlso TKInterfacesLeaves.Count Then
                    Dim TKInterfaceLeaf As TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(i) i.InRecordCode = RecordType).FirstOrDefault
                    If TKInterfaceLeaf IsNot Nothing Then
                        .RecordType = TKInterfaceLeaf.InRecordCode
                        .TransTypeCode = "L"
                        .VacationTypeCode = TKInterfaceLeaf.VacationTypeCode
                    Else
                        TKInterfaceLeaf = TKInterfacesLeaves.Where(Function(i) i.OutRecordCode = RecordType).FirstOrDefault
                        If TKInterfaceLeaf IsNot Nothing Then
                            .RecordType = TKInterfaceLeaf.OutRecordCode
                            .TransTypeCode = "L"
                            .VacationTypeCode = TKInterfaceLeaf.VacationTypeCode
                        End If
                    End If
                End If
                .AutoClosed = False
                ' Only a full record, one that already carries its end, is marked closed here.
                If IsFullRecord Then .Closed = True
                .ChangeType = "I"
                .TKNumber = TKNumber
            End With
            Log.WriteEntry("Return TKRecord with ClusterCode = " & TKR.ClusterCode & ", PropertyCode = " & TKR.PropertyCode & ", EmployeeNumber = " & TKR.EmployeeNumber &
                           ", StartDate = " & TKR.StartDate.ToString & ", EndDate = " & TKR.EndDate.ToString & ", StartDeviceNumber = " & TKR.StartDeviceNumber &
                           ", EndDeviceNumber = " & TKR.EndDeviceNumber & ", RecordType = " & TKR.RecordType & ", TransTypeCode = " & TKR.TransTypeCode &
                           ", VacationTypeCode = " & TKR.VacationTypeCode & ", AutoClosed = " & TKR.AutoClosed)
            Return TKR
        End Function

    End Class
End Namespace
