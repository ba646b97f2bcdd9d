' Turns one swipe from a time-keeping device into an attendance update and returns a short text
' for the device's display. ProcessTKRecordFromDevice works in this order: it validates the
' parameters, finds the employee by TK number, loads that employee's property setup and the
' device, checks swipe-in permission and can snap the time to the shift start. It then auto-closes
' an overlong open record, derives the swipe direction, checks the device direction and leave key,
' updates attendance and saves. Each caught exception type maps to a fixed message; any other
' exception is appended to a daily log file, falling back to the Windows event log. Private
' helpers look up location properties, vacations covering a date and the next working day after a
' date.
Imports Raldano.Daltedex.Base
Imports Raldano.Daltedex.Entities
Imports Raldano.Daltedex.Entities.Extensions
Imports Raldano.Daltedex.EntityFramework
Imports Raldano.Daltedex.Persistence
Imports Raldano.Daltedex.Persistence.DBContext
Imports System.Data.Entity
Imports System.Data.Entity.Infrastructure
Imports System.Data.Entity.Core.Objects
Imports System.Runtime
Imports System.Diagnostics
Imports System.Globalization
Imports System.Linq.Expressions
Imports System.IO

Namespace Daltedex.Business.TK
Partial Public Class TK
    Inherits Raldano.Daltedex.Base.BusinessManagerBase
    Implements Raldano.Daltedex.Interfaces.TK.ITK

#Region "Private Methods"

    ''' <summary>
    ''' Throws EntityNotExistException, named after the TKLocation type, when GetST() finds no
    ''' location; otherwise returns the location's properties as a list.
    ''' </summary>
    Private Function GetLocationProperties(ClusterCode As String, LocationID As Integer) As List(Of TKLocationProperty)

        Dim Location As TKLocation = GetST().GetTKLocation(ClusterCode, LocationID)

        If (Location Is Nothing) Then
            Throw New EntityNotExistException(New AnonymousTypes.EntityType(GetType(TKLocation).Name).EntityName())
        End If

        Return Location.TKLocationProperties.ToList

    End Function

    'Get all employees on leave during the specified date
    Private Function GetRegularVacationsByDate(ClusterCode As String, PropertyCode As String, TargetDate As Date) As IQueryable(Of EmployeeVacation)

        ' The result is a deferred query, so nothing runs until the caller enumerates it.
        Dim EmployeeVacationPrst As Core.Framework.Persistence.IPersistence(Of EmployeeVacation) = New EmployeeVacationPrst(DataContext)
        Dim Vacations As IQueryable(Of EmployeeVacation) = EmployeeVacationPrst.GetAll()

        ' Keeps non-credit vacations with adjustment flag "N" whose range covers the date,
        ' inclusive at both ends; a vacation from 1 to 5 March matches a target of 5 March but not
        ' 6 March.
        Return Vacations.Where(
                Function(Vacation) Vacation.ClusterCode = ClusterCode _
                    AndAlso Vacation.PropertyCode = PropertyCode _
                    AndAlso Vacation.Credit = False _
                    AndAlso Vacation.AdjustmentFlag = "N" _
                    AndAlso (Vacation.StartDate <= TargetDate) _
                    And (Vacation.EndDate >= TargetDate)
            )

    End Function

    'Get employee expected return date after his vacation end date based on employee week days and public holidays
    Private Function GetExpectedReturnDate(ClusterCode As String, PropertyCode As String, EmployeeNumber As String, TargetDate As Date) As Date

        ' Starts from the day after the given date, so the returned date is always later than it.
        TargetDate = TargetDate.AddDays(1)

        ' Skips each day that is a scheduled off day or a public holiday; if the vacation ends
        ' Thursday, Friday is an off day and Saturday a holiday, Sunday is returned. The loop has
        ' no upper bound and stops only at a day that is neither.
        While (EmployeeHasScheduledOffDay(ClusterCode, PropertyCode, EmployeeNumber, TargetDate) _
            OrElse PublicHolidayExists(ClusterCode, PropertyCode, TargetDate))

            TargetDate = TargetDate.AddDays(1)

        End While

        Return TargetDate

    End Function

#End Region

#Region "Public Methods"

    Public Function ProcessTKRecordFromDevice(ClusterCode As String, _
                                              SwipeDate As Date, _
                                              RecordDirectionCode As String, _
                                              TKNumber As String, _
                                              DeviceNumber As String, _
                                              FunctionKey As String) As String Implements Raldano.Daltedex.Interfaces.TK.ITK.ProcessTKRecordFromDevice

        ' Stays at its default value unless AdjustStartTimeToShiftStartTime is set, and is passed
        ' to UpdateEmployeeAttendance together with that flag.
        Dim TKTime As DateTime

        Dim PropertyCode As String = Nothing
        Dim EmployeeNumber As String = Nothing
        Dim DeviceDirectionCode As String

        Try

            ValidateScouterParameters(ClusterCode, SwipeDate, RecordDirectionCode, TKNumber, DeviceNumber, FunctionKey)

            ' Throws MulipleEmployeesWithSameTKNumberException when the number matches more than
            ' one employee, which is shown as "Multiple profiles!".
            Dim Employee As Employee = GetEmployeeByTKNumber(ClusterCode, TKNumber)

            If (Employee Is Nothing) Then
                Dim EntityName As String = New AnonymousTypes.EntityType(GetType(Entities.Employee).Name).EntityName()
                Throw New EntityNotExistException(EntityName)
            End If

            EmployeeNumber = Employee.EmployeeNumber
            ' The property comes from the employee, not the device, so the setup, daily sheet and
            ' open-record lookups all use the employee's property.
            PropertyCode = Employee.PropertyCode

            Dim ScouterSetup As ScouterSetup = GetST().GetScouterSetup(ClusterCode, PropertyCode)
            If (ScouterSetup Is Nothing) Then
                Dim EntityName As String = New AnonymousTypes.EntityType(GetType(Entities.ScouterSetup).Name).EntityName()
                Throw New EntityNotExistException(EntityName)
            End If

            ' A non-numeric DeviceNumber makes CInt throw, which none of the specific handlers
            ' catch, so it is logged and "Error!" is returned.
            Dim TKDevice As TKDevice = GetTKDevice(ClusterCode, CInt(DeviceNumber))
            If (TKDevice Is Nothing) Then
                Dim EntityName As String = New AnonymousTypes.EntityType(GetType(Entities.TKDevice).Name).EntityName()
                Throw New EntityNotExistException(EntityName)
            End If

            'Set the direction of the device depending on its setup.
            DeviceDirectionCode = TKDevice.DirectionCode
            Dim UseLeaveKeys As Boolean = TKDevice.UseLeaveKeys

            ' The permission check runs before any open record is touched, so a denied swipe
            ' changes nothing.
            Dim AllowedToSwipeIn As Boolean = ISEmployeeAllowToSwipeIn(Employee, SwipeDate, TKDevice)
            If (Not AllowedToSwipeIn) Then
                Throw New SwipeInDeniedException("Employee=" & Employee.EmployeeNumber &
                                                 ", Date=" & SwipeDate.ToString() &
                                                 ", Device=" & DeviceNumber)
            End If

            'Adjust Time to Shift Time
            If (ScouterSetup.AdjustStartTimeToShiftStartTime) Then

                ' The daily sheet is looked up by calendar day; its shift wins over the employee's
                ' default shift only when its ShiftCode is not blank.
                Dim DailyRecord As TKDailySheet = GetTKDailyRecordByEmployeeNumber(ClusterCode, PropertyCode, EmployeeNumber, SwipeDate.Date)

                If (DailyRecord Is Nothing OrElse String.IsNullOrWhiteSpace(DailyRecord.ShiftCode)) Then

                    TKTime = Employee.TKShift.StartTime

                Else

                    TKTime = DailyRecord.TKShift.StartTime

                End If

            End If

            ' The auto-close check only applies when an open attendance record exists.
            Dim EmployeeOpenedTKRecord As TKRecord = GetEmployeeOpenedAttendanceTKRecord(ClusterCode, PropertyCode, EmployeeNumber)
            Dim IsAutoClosed As Boolean = False

            If (EmployeeOpenedTKRecord IsNot Nothing) Then

                'Force close the extra-ordinary opened record if required.
                IsAutoClosed = IsAutoCloseRequired(EmployeeNumber, EmployeeOpenedTKRecord.StartDate, SwipeDate, ScouterSetup.TKMaximumHours)

                ' After an auto-close the record is set to Nothing, so GetSwipeDirection sees no
                ' open record for this swipe.
                If (IsAutoClosed) Then

                    'Auto close this record
                    CloseTKRecord(EmployeeOpenedTKRecord, SwipeDate, TKNumber, DeviceNumber, IsAutoClosed, False)

                    'Set the current opened TKRecord as null, because the auto closing procedure already closed it.
                    EmployeeOpenedTKRecord = Nothing

                End If

            End If

            ' The direction comes from the open-record state; the device's own direction is only
            ' checked against it.
            Dim DirectionCode As TK.SwipeDirection = GetSwipeDirection(EmployeeOpenedTKRecord)

            'Verify if the direction of this swipe is valid, means that if the prev swipe is in then the current swipe should be out and vise versa.
            VerifyDeviceDirection(DirectionCode, DeviceDirectionCode, FunctionKey)

            ' "L" is used only when the device allows leave keys and a non-blank function key was
            ' sent; every other case uses "A".
            Dim LeaveKey As String

            'Verify if the device setup is allowed to use leave keys

            If (Not UseLeaveKeys) Then

                LeaveKey = "A"
            Else

                If (Not String.IsNullOrWhiteSpace(FunctionKey)) Then
                    LeaveKey = "L"

                    'Verify if there a mapping between the sent leave key and a tklegend.
                    VerifyLeaveKeyMapping(ClusterCode, PropertyCode, FunctionKey)
                Else
                    LeaveKey = "A"
                End If

            End If

            'Update the employee attendance.
            UpdateEmployeeAttendance(ClusterCode, _
                                     PropertyCode, _
                                     EmployeeNumber, _
                                     TKNumber, _
                                     DirectionCode, _
                                     EmployeeOpenedTKRecord, _
                                     FunctionKey, _
                                     SwipeDate, _
                                     DeviceNumber, _
                                     LeaveKey, _
                                     ScouterSetup.AdjustStartTimeToShiftStartTime, _
                                     TKTime, _
                                     ScouterSetup.TKMaximumHours,
                                     ScouterSetup.DoubleSwipeInterval)

            ' Runs only after every check and the attendance update have passed; an exception
            ' anywhere above skips it.
            SaveChanges()

            'Format the employee short name to be viewed in the LCD.
            Dim EmployeeShortName As String = Employee.EmployeeShortName
            ' Pads the name to 16 characters before the "|" separator; a four-letter name gets 12
            ' spaces. Longer names are not cut.
            While (EmployeeShortName.Length < 16)
                EmployeeShortName += " "
            End While
            EmployeeShortName += "|"

            Select Case DirectionCode
                Case TK.SwipeDirection.SwipeIn
                    Return EmployeeShortName + "Welcome"
                Case TK.SwipeDirection.SwipeOut
                    Return EmployeeShortName + "GoodBye"
                Case Else
                    ' Any other direction returns just the padded name and separator.
                    Return EmployeeShortName
            End Select

        Catch ex As EntityNotExistException

            ' Only an entity name equal to "Employee" gives "No Profile!"; other missing entities,
            ' such as the setup or device, give "Invalid  <name>!".
            If (ex.EntityName = "Employee") Then
                Return "No Profile!"
            End If

            Return "Invalid  " + ex.EntityName + "!"

        Catch ex As DuplicateKeyException
            Return "Record exists!"
        Catch ex As DoubleSwipeException
            Return "You already swiped-in!"
        Catch ex As MultipeOpenedTKRecordsException
            Return "You have multi-opened records!"
        Catch ex As InvalidParameterException
            Return "Invalid " + ex.ParameterName + "!"
        Catch ex As SwipeInDeniedException
            Return "Swipe-in denied!"
        Catch ex As SwipeOutDeniedException
            Return "Swipe-out denied!"
        Catch ex As InvalidSwipeInDateException
            Return "Invalid swipe date!"
        Catch ex As HaveLeaveException
            Return "You have a leave!"
        Catch ex As MulipleEmployeesWithSameTKNumberException
            Return "Multiple profiles!"
        Catch ex As NoInRecordException
            Return "No in-record!"
        Catch ex As LeaveKeyNotMappingException
            Return "Leave key not mapping!"
        Catch ex As Exception
            ' Only exceptions not matched above are logged. The specific ones just return their
            ' message.
            WriteError(ex)
            Return "Error!"

        End Try

    End Function

    ''' <summary>
    ''' Keeps the JIT from inlining or optimizing this method.
    ''' </summary>
    <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
    Private Sub WriteError(Exception As Exception)

        Try

            ' One file per day, named by day-month-year, in a Logs folder beside the application.
            Dim LogFile As String = My.Application.Info.DirectoryPath & "/Logs/" & Date.Today.ToString("dd-MM-yyyy") & ".txt"
            Dim LogsPath As String = My.Application.Info.DirectoryPath & "/Logs"

            If Not My.Computer.FileSystem.DirectoryExists(LogsPath) Then
                Directory.CreateDirectory(LogsPath)
            End If


            If Not File.Exists(LogFile) Then

                Dim fs As FileStream = File.Create(LogFile)
                fs.Close()

            End If


            Using sw As StreamWriter = File.AppendText(LogFile)

                sw.WriteLine("*************************************NEW*********************************************** ")
                sw.WriteLine("Log Entry : ")
                sw.WriteLine("Time: {0}", DateTime.Now.ToString(CultureInfo.InvariantCulture))
                sw.WriteLine("Error in: Scouter.vb")
                sw.WriteLine("Error message: " + Exception.Message)
                sw.WriteLine("Error Source: " + Exception.Source)
                sw.WriteLine("Error Stack: " + Exception.StackTrace)

                ' Only the first level of inner exception is written.
                If (Exception.InnerException IsNot Nothing) Then
                    sw.WriteLine(" _ _ _ _ _ _ _ _ INNER EXCEPTION _ _ _ _ _ _ _ _ _ ")
                    sw.WriteLine("Inner exception message: " + Exception.InnerException.Message)
                    sw.WriteLine("Inner exception source: " + Exception.InnerException.Source)
                    sw.WriteLine("Inner exception stack: " + Exception.InnerException.StackTrace)
                End If

                sw.Flush()
                sw.Close()


            End Using

        Catch ex As Exception
            ' Records only the message of the logging failure, not the original exception. An
            ' exception thrown here escapes WriteError and then ProcessTKRecordFromDevice, because
            ' it is raised inside that method's catch block.
            WriteIntoEventLog(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the Application log on the local machine (".") and registers the event source first if
    ''' it does not exist.
    ''' </summary>
    Public Sub WriteIntoEventLog(Message As String)

        Dim AppLog As EventLog
        Dim strMessage As String
        Dim strMachine As String
        Dim _EventSource As String = "raldano.daltedex.tk"
        Dim _EventLog As String = "Application"

        strMessage = Message
        strMachine = "."

        'Check if event log source exists
        If Not EventLog.SourceExists(_EventSource, strMachine) Then

            'Create event log source
            Dim esdSource As New EventSourceCreationData(_EventSource, _EventLog)
            EventLog.CreateEventSource(esdSource)

        End If

        'Write into event log
        AppLog = New EventLog(_EventLog, strMachine, _EventSource)
        AppLog.WriteEntry(strMessage)

    End Sub

    ''' <summary>
    ''' Get Employee by TK Number
    ''' </summary>
    Public Function GetEmployeeByTKNumber(ClusterCode As String, TKNumber As String) As Employee

        ' A match on either TKNumber or TKNumber2 counts, within the cluster only.
        Dim EmployeePrst As Core.Framework.Persistence.IPersistence(Of Employee) = New EmployeePrst(DataContext)
        Dim AllEmployees As IQueryable(Of Employee) = EmployeePrst.GetAll()

        Dim FilteredEmployees =
                From employee In AllEmployees
                Where employee.ClusterCode = ClusterCode _
                    And (employee.TKNumber = TKNumber _
                    Or employee.TKNumber2 = TKNumber)

        ' Count and SingleOrDefault each run the query; with an employee holding "100" as TKNumber
        ' and another holding it as TKNumber2, Count is 2 and the exception is thrown.
        If (FilteredEmployees.Count > 1) Then

            Throw New MulipleEmployeesWithSameTKNumberException(TKNumber)

        End If

        ' Returns Nothing when no employee matches.
        Return FilteredEmployees.SingleOrDefault()

    End Function

#End Region

End Class
End Namespace
