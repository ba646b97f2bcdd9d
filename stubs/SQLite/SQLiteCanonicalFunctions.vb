' Stand-in for SQL Server (see SQLiteConfiguration.vb): the date functions of Entity Framework's
' DbFunctions that the project's queries use. The SQLite provider passes them on to SQLite by name
' (AddYears(d, n), DiffDays(d1, d2), ...), and SQLite has none of them, so they are registered here.
Imports System.Data.SQLite
Imports System.Globalization

Friend Module SQLiteDates
    ' Dates are stored as ISO 8601 text (the models' ProviderManifestToken).
    Function ToDate(ByVal Value As Object) As Date?
        If Value Is Nothing OrElse TypeOf Value Is DBNull Then Return Nothing
        If TypeOf Value Is Date Then Return CDate(Value)
        Return Date.Parse(CStr(Value), CultureInfo.InvariantCulture)
    End Function

    Sub Register()
        SQLiteFunction.RegisterFunction(GetType(AddYearsFunction))
        SQLiteFunction.RegisterFunction(GetType(AddDaysFunction))
        SQLiteFunction.RegisterFunction(GetType(DiffDaysFunction))
        SQLiteFunction.RegisterFunction(GetType(TruncateTimeFunction))
    End Sub
End Module

<SQLiteFunction(Name:="AddYears", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class AddYearsFunction
    Inherits SQLiteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim D As Date? = ToDate(args(0))
        If D Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Return D.Value.AddYears(CInt(args(1)))
    End Function
End Class

<SQLiteFunction(Name:="AddDays", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class AddDaysFunction
    Inherits SQLiteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim D As Date? = ToDate(args(0))
        If D Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
        Return D.Value.AddDays(CDbl(args(1)))
    End Function
End Class

<SQLiteFunction(Name:="DiffDays", Arguments:=2, FuncType:=FunctionType.Scalar)>
Public Class DiffDaysFunction
    Inherits SQLiteFunction
    ' Whole days from the first date to the second, counted across midnights as SQL Server's DATEDIFF(day, ...) does.
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim D1 As Date? = ToDate(args(0))
        Dim D2 As Date? = ToDate(args(1))
        If D1 Is Nothing OrElse D2 Is Nothing Then Return DBNull.Value
        Return CLng((D2.Value.Date - D1.Value.Date).TotalDays)
    End Function
End Class

<SQLiteFunction(Name:="TruncateTime", Arguments:=1, FuncType:=FunctionType.Scalar)>
Public Class TruncateTimeFunction
    Inherits SQLiteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim D As Date? = ToDate(args(0))
        If D Is Nothing Then Return DBNull.Value
        Return D.Value.Date
    End Function
End Class
