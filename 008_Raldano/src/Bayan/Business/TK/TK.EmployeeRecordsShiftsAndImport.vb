' Imports attendance data for a timekeeping location and offers queries over attendance records
' and shifts within the partial TK business manager. Each query builds LINQ over a persistence
' object created on the shared DataContext; the record and shift list queries return deferred
' IQueryable results, while the single-shift lookup runs at once. The import resolves the
' location, seeds a record list with the cluster's opened records, and collects the interfaces of
' the location's devices. It then passes the same record list and summary list first to the
' user-defined and then to the built-in interface handlers, before appending the records to the
' database.
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports Raldano.Bayan.Interfaces.ST
Imports Raldano.Bayan.Interfaces.TK
Imports Raldano.Bayan.Persistence.DBContext
Imports Raldano.Core.Framework.Persistence.DbCxt


Namespace Bayan.Business.TK

    Partial Public Class TK
        Inherits BusinessManagerBase
        Implements ITK

        ''' <summary>
        ''' Returns all TKRecords from sdtart date to end date dor a specific cluster, property, and an employee
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        ''' <param name="StartDate">Start Date</param>
        ''' <param name="EndDate">End Date</param>
        ''' <param name="EmoloyeeNumber">Employee Number</param>
        Public Function GetTKAttendanceRecordsByStartAndEndDateAndEmployeeName(ClusterCode As String,
                                                          PropertyCode As String,
                                                          StartDate As Date,
                                                          EndDate As Date,
                                                          EmoloyeeNumber As String) _
                                                          As IQueryable(Of TKRecord) _
                                                          Implements ITK.GetTKAttendanceRecordsByStartAndEndDateAndEmployeeName
            Dim persistence As New TKRecordPrst(DataContext)

            ' Moving the end bound forward one day and comparing with a strict less-than makes the
            ' whole end day inclusive: for StartDate 1 March and EndDate 3 March, records starting
            ' before 4 March 00:00 match, so one at 3 March 18:30 is returned.
            EndDate = EndDate.AddDays(1)
            ' Nothing is executed here; the query runs against the persistence source only when
            ' the caller enumerates the result.
            Dim recs = From i In persistence.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.StartDate >= StartDate AndAlso i.StartDate < EndDate AndAlso i.EmployeeNumber = EmoloyeeNumber Order By i.Employee.EmployeeFullName
            Return From i In recs
        End Function

        ''' <summary>
        ''' Returns TKShifts attached to ClusterCode and PropertyCode
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        Public Function GetTKShifts(ClusterCode As String,
                                       PropertyCode As String) _
                                  As IQueryable(Of TKShift) Implements ITK.GetTKShifts
            Dim persistence As New TKShiftPrst(DataContext)
            Dim recs = From i In persistence.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode
            Return From i In recs Select i
        End Function

        ''' <summary>
        ''' Returns a single TKShift attached to ClusterCode and PropertyCode
        ''' </summary>
        ''' <param name="ClusterCode">Cluster Code</param>
        ''' <param name="PropertyCode">Property Code</param>
        Public Function GetTKShift(ClusterCode As String,
                                       PropertyCode As String,
                                        ShiftCode As String) _
                                   As TKShift Implements ITK.GetTKShift
            Dim persistence As New TKShiftPrst(DataContext)
            Dim recs = From i In persistence.GetAll Where i.ClusterCode = ClusterCode AndAlso i.PropertyCode = PropertyCode AndAlso i.ShiftCode = ShiftCode
            ' SingleOrDefault runs the query immediately, yields Nothing when no shift matches the
            ' three codes, and throws InvalidOperationException when more than one does, so the
            ' codes are expected to identify at most one shift.
            Return (From i In recs Select i).SingleOrDefault
        End Function

        Public Function ImportAttendanceData(ClusterCode As String,
                                            LocationID As Integer,
                                          TKSummaryList As List(Of TKSummary)) As List(Of TKRecords)
            Dim TKRecordsList As New List(Of TKRecords)
            Dim TKDeviceList As New List(Of TKDevice)
            Dim TKInterfaceList As New List(Of TKInterface)

            ' Stays empty unless the location has exactly one property, so with several properties
            ' both handlers receive an empty property code.
            Dim PropertyCode As String = ""
            Log.Enabled = True
            Log.WriteEntry("Start")

            Dim TKLocation = GetST.GetTKLocation(ClusterCode, LocationID)

            If Not TKLocation Is Nothing Then
                Dim TKLocationPropertyList = TKLocation.TKLocationProperties
                Log.WriteEntry("Get Location Properties for Location ID " & LocationID & ", Count: " & TKLocationPropertyList.Count)

                ' Opened records of the cluster seed the list, so the handlers receive them
                ' together with the summaries, and the returned list includes them even when no
                ' interface is found.
                TKRecordsList = GetOpenedTKRecords(ClusterCode)
                'Get Active Location's Attendance Device
                If TKLocationPropertyList.Count > 1 Then
                    ' Devices of the whole cluster are loaded and then filtered in memory to this
                    ' location.
                    TKDeviceList = (From x In GetST.GetTKDevices(ClusterCode) Where x.LocationID = LocationID).ToList
                    Log.WriteEntry("Get Active TKDevices for Location ID " & LocationID & ", Count: " & TKDeviceList.Count)
                    'Extract Attendance Device Interfaces
                    TKInterfaceList = (From TKDev In TKDeviceList Select TKDev.TKInterface).Distinct().ToList
                    ' Distinct leaves at most one Nothing entry; it is removed below in any case.
                    If TKInterfaceList.Count > 0 AndAlso Not TKInterfaceList.Item(0) Is Nothing Then
                        TKInterfaceList = TKInterfaceList.Where(Function(i) i IsNot Nothing).ToList
                    End If
                    Log.WriteEntry("Get TKInterfaces By TKNumber, Count: " & TKInterfaceList.Count)
                ElseIf TKLocationPropertyList.Count = 1 Then
                    PropertyCode = TKLocationPropertyList.FirstOrDefault.PropertyCode
                    Log.WriteEntry("Get Property Code for the current Location Property: " & PropertyCode)
                    TKDeviceList = (From x In GetST.GetTKDevices(ClusterCode) Where x.LocationID = LocationID).ToList
                    Log.WriteEntry("Get Active TKDevices for Location ID " & LocationID & ", Count: " & TKDeviceList.Count)
                    'Extract Attendance Device Interfaces
                    TKInterfaceList = (From TKDev In TKDeviceList Select TKDev.TKInterface).Distinct().ToList
                    If TKInterfaceList.Count > 0 AndAlso Not TKInterfaceList.Item(0) Is Nothing Then
                        TKInterfaceList = TKInterfaceList.ToList
                    End If
                    Log.WriteEntry("Get TKInterfaces By Employee Number, Count: " & TKInterfaceList.Count)
                End If

                'Extract Attendance Device Interfaces
                TKInterfaceList = TKInterfaceList.Where(Function(i) i IsNot Nothing).ToList
                ' With no property on the location, no device at the location, or no device
                ' carrying an interface, both handlers and the database append are skipped.
                If TKInterfaceList.Count > 0 Then
                    'Handle User Defined Interface and Database Interface and Excel sheet Interface
                    HandleUserDefinedInterfaces(ClusterCode, PropertyCode, TKInterfaceList, TKRecordsList, TKSummaryList)

                    'Handle Buidt-in interfaces(ZKTeco)
                    HandleBuildInInterfaces(ClusterCode, PropertyCode, TKInterfaceList, TKRecordsList, TKSummaryList)

                    'Save attendance to Data Base
                    AppendTKRecordsToDB(TKRecordsList)
                End If

                Log.WriteEntry("Number of TKRecords:" & TKRecordsList.Count)
            Else
                ' An unknown location ID skips all work and returns the empty list created at the
                ' start.
                Log.WriteEntry("Inalid Location ID")
            End If
            ' The caller gets the in-memory list, including the opened records it was seeded with.
            Return TKRecordsList
        End Function

    End Class

End Namespace
