Imports System.IO
Imports Raldano.Core
Imports Raldano.MSSQL.Core
Imports Xunit

''' <summary>
''' Checks that Encrypt and Decrypt round-trip a short text and that a Nothing input gives Nothing
''' back rather than throwing.
''' </summary>
Public Class EncryptionHelperTests
    <Fact>
    Public Sub DecryptReversesEncrypt()
        Dim Encrypted As String = EncryptionHelper.Encrypt("secret1")
        ' The test pins the encrypted form of the 7-character "secret1" at 21 characters, so any
        ' change to the cipher or its text encoding shows up here first.
        Assert.Equal(21, Encrypted.Length)
        Assert.NotEqual("secret1", Encrypted)
        Assert.Equal("secret1", EncryptionHelper.Decrypt(Encrypted))
        Assert.Null(EncryptionHelper.Encrypt(Nothing))
    End Sub
End Class

''' <summary>
''' Covers MainHelper's conversions between decimal hours and clock text, its null-to-default
''' helpers, truncation and object serialization.
''' </summary>
Public Class MainHelperTests
    <Fact>
    Public Sub DecimalHoursBecomeTimeAndBack()
        Assert.Equal("01:30", MainHelper.ConvertDecimalToTime(1.5D))
        Assert.Equal("-02:15", MainHelper.ConvertDecimalToTime(-2.25D))
        ' 1.51 hours is 1 hour plus 0.51 × 60 = 30.6 minutes, and 0.6 minutes is 36 seconds, so
        ' HHmmss gives "01:30:36".
        Assert.Equal("01:30:36", MainHelper.ConvertDecimalToTime(1.51D, MainHelper.TimeConversionFormat.HHmmss))
        Assert.Equal(1.5D, MainHelper.ConvertTimeToDecimal("01:30"))
        Assert.Equal(-2.25D, MainHelper.ConvertTimeToDecimal("-02:15"))
        ' When the text carries a date as well, only the time part counts: 08:30 is 8 + 30/60 =
        ' 8.5.
        Assert.Equal(8.5D, MainHelper.ConvertTimeToDecimal("2024-01-01 08:30"))
    End Sub

    <Fact>
    Public Sub NullsBecomeZeroOrEmpty()
        Assert.Equal(0, MainHelper.NZ(Nothing))
        Assert.Equal(0, MainHelper.NZ(DBNull.Value))
        ' Whitespace-only text counts as empty and becomes 0, and True becomes 1 on the next line.
        Assert.Equal(0, MainHelper.NZ("  "))
        Assert.Equal(1, MainHelper.NZ(True))
        Assert.Equal(12.5, MainHelper.NZ("12.5"))
        Assert.Equal("", MainHelper.NZS(DBNull.Value))
        Assert.Equal("7", MainHelper.NZS(7))
        ' QTS trims the text, doubles the embedded single quote and wraps the result in single
        ' quotes for use in SQL.
        Assert.Equal("'O''Neil'", MainHelper.QTS(" O'Neil "))
    End Sub

    <Fact>
    Public Sub TruncateTextCutsOnlyLongerText()
        Assert.Equal("Pay", MainHelper.TruncateText("Payroll", 3))
        Assert.Equal("Pay", MainHelper.TruncateText("Pay", 10))
        Assert.Equal("", MainHelper.TruncateText(Nothing, 3))
    End Sub

    <Fact>
    Public Sub DeserializeObjectReadsSerializedBytes()
        Dim Bytes As Object = MainHelper.SerializeObject("03/2024")
        Assert.Equal("03/2024", MainHelper.DeserializeObject(Bytes))
    End Sub

    <Fact>
    Public Sub PlainHoursBecomeDecimal()
        Assert.Equal(8D, MainHelper.ConvertTimeToDecimal("8"))
    End Sub
End Class

Public Class EventsLogTests
    ''' <summary>
    ''' Points the log at a test folder and lets a test turn logging off through Enabled, so no
    ''' configuration is read.
    ''' </summary>
    Private Class FolderLog
        Inherits EventsLog
        Public Root As String
        Public Enabled As Boolean = True
        Public Sub New(ByVal Root As String)
            MyBase.New("Payroll")
            Me.Root = Root
        End Sub
        Protected Overrides ReadOnly Property LogEnabled As Boolean
            Get
                Return Enabled
            End Get
        End Property
        Protected Overrides ReadOnly Property GetLogFileRoot As String
            Get
                Return Root
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The first read of GetUserInfo throws and every later read returns Nothing, so exactly one
    ''' write fails.
    ''' </summary>
    Private Class FailingOnceLog
        Inherits FolderLog
        Private Failed As Boolean
        Public Sub New(ByVal Root As String)
            MyBase.New(Root)
        End Sub
        Protected Overrides ReadOnly Property GetUserInfo As String
            Get
                If Failed Then Return Nothing
                Failed = True
                Throw New InvalidOperationException("no user")
            End Get
        End Property
    End Class

    <Fact>
    Public Sub KeepsWritingAfterAFailedWrite()
        Dim Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Root)
        Dim Log As New FailingOnceLog(Root)
        Log.WriteLine("first")
        Log.WriteLine("second")
        ' Only two lines are expected, ending with "second", so the failed first write must leave
        ' nothing in the file and must not stop the later write.
        Dim Lines As String() = File.ReadAllLines(Path.Combine(Root, "Payroll_" & Today.ToString("yyyyMMdd") & ".Log"))
        Assert.Equal(2, Lines.Length)
        Assert.EndsWith(vbTab & "second", Lines(1))
    End Sub

    <Fact>
    Public Sub WritesTheDaysLogFileOnlyWhenEnabled()
        Dim Root As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(Root)
        Dim Log As New FolderLog(Root)
        Log.WriteLine("month closed")
        Log.LogError(New InvalidOperationException("boom"))
        Dim FileName As String = Path.Combine(Root, "Payroll_" & Today.ToString("yyyyMMdd") & ".Log")
        Dim Lines As String() = File.ReadAllLines(FileName)
        ' One header line holding the user (N/A when no user is known), then the message, then two
        ' lines for the error, the last ending in its message.
        Assert.Equal(4, Lines.Length)
        Assert.Contains("[USER:N/A]", Lines(0))
        Assert.EndsWith(vbTab & "month closed", Lines(1))
        Assert.EndsWith("boom", Lines(3))

        Dim Disabled As New FolderLog(Root & "off" & Path.DirectorySeparatorChar) With {.Enabled = False}
        Disabled.WriteLine("nothing")
        ' With logging disabled, WriteLine must not even create the folder.
        Assert.False(Directory.Exists(Root & "off"))
    End Sub
End Class

''' <summary>
''' Checks the SQL text built for adding primary and foreign key constraints.
''' </summary>
Public Class CommandTextTests
    <Fact>
    Public Sub PrimaryKeyTextQuotesNames()
        ' A "]" inside a table name is doubled inside the brackets, so "Emp]X" becomes [Emp]]X];
        ' the column list is passed through as given.
        Assert.Equal("Alter Table [Emp]]X] With Check Add Constraint [PK_Emp] Primary Key Clustered (EmployeeID,PropertyCode)",
                     Table.GetAddPrimaryKeyConstraintCommandText("Emp]X", "PK_Emp", "EmployeeID,PropertyCode"))
    End Sub

    <Fact>
    Public Sub ForeignKeyTextCarriesCascades()
        ' With these three flags the expected text ends in On Delete Cascade only, and here the
        ' names are written without brackets.
        Assert.Equal("Alter Table Orders With Check Add Constraint FK_Orders_Clients Foreign Key (ClientID) References Clients (ID) On Delete Cascade",
                     ForeignKeyConstraint.GetAddForeignKeyConstraintCommandText("Orders", "Clients", "FK_Orders_Clients", "ClientID", "ID", True, False, True))
        Assert.Equal("Alter Table Orders Drop Constraint FK_Orders_Clients", ForeignKeyConstraint.GetDropForeignKeyConstraintCommandText("Orders", "FK_Orders_Clients"))
    End Sub
End Class
