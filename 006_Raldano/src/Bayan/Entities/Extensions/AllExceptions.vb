' Exceptions for payroll, attendance, overtime, ticket and voucher checks. Each derives from
' Core.ExceptionsBase and reports a fixed ErrorNo. Those that take constructor arguments add them
' to ExceptionKeyWords in argument order, and all of them except UnMappedSignificantData also keep
' the arguments in members. The rest carry only their code.
Imports Raldano.Core

Namespace Bayan.Entities.Extensions
Public Class UnMappedSignificantData
  Inherits Raldano.Core.ExceptionsBase

  ''' <summary>
  ''' Both lists become a single keyword. It passes True, where every other keyword here passes
  ''' False.
  ''' </summary>
  Sub New(ByVal SiginificantAllowances As List(Of String), ByVal SiginificantDeductions As List(Of String))
    Dim SignificantData As String = ConcatenateSignificantData(SiginificantAllowances, SiginificantDeductions)
    ExceptionKeyWords.Add(New ExceptionKeyWord(SignificantData, True))
  End Sub

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00192"
    End Get
  End Property

  ''' <summary>
  ''' Neither list may be Nothing, since Count is read on both. An empty list adds nothing, and two
  ''' empty lists give an empty string.
  ''' </summary>
  Private Function ConcatenateSignificantData(ByVal SiginificantAllowances As List(Of String), ByVal SiginificantDeductions As List(Of String)) As String
    Dim AllowancesString, DeductionsString, CommaString As String
    AllowancesString = String.Empty
    DeductionsString = String.Empty
    If SiginificantAllowances.Count > 0 Then
      ' Example: allowances A1 and A2 give "A1 <Allowance text>,A2 Allowance". The lexicon text
      ' follows every name but the last, and the last gets the fixed " Allowance".
      AllowancesString = String.Join(" " & New AnonymousTypes.SystemLexicon("Allowance").LexiconValue & ",", SiginificantAllowances) & " Allowance"
    End If
    If SiginificantDeductions.Count > 0 Then
      DeductionsString = String.Join(" " & New AnonymousTypes.SystemLexicon("Deduction").LexiconValue & ",", SiginificantDeductions) & " Deduction"
    End If
    ' Example: with A1 and A2 as allowances and D1 as the deduction, the result is "A1 <Allowance
    ' text>,A2 Allowance,D1 Deduction". With only one list filled, no comma is added at either
    ' end.
    If SiginificantAllowances.Count > 0 AndAlso SiginificantDeductions.Count > 0 Then
      CommaString = ","
    Else
      CommaString = String.Empty
    End If
    Return AllowancesString & CommaString & DeductionsString
  End Function
End Class

Public Class PayrollCalculationException
  Inherits Raldano.Core.ExceptionsBase

  Public Property MethodName As String
  Public Property ExceptionMessage As String
  ''' <summary>
  ''' Both the step name and the failure message become keywords, step name first.
  ''' </summary>
  Public Sub New(ByVal MethodName As String, ByVal ExceptionMessage As String)
    Me.MethodName = MethodName
    Me.ExceptionMessage = ExceptionMessage
    Me.ExceptionKeyWords.Add(New ExceptionKeyWord(MethodName, False))
    Me.ExceptionKeyWords.Add(New ExceptionKeyWord(ExceptionMessage, False))
  End Sub

  ''' <summary>
  ''' The step and the failure's own message. Core.ExceptionsBase gives no message of its own
  ''' ("Exception of type ... was thrown"), so without this the failure's text reached no caller.
  ''' </summary>
  Public Overrides ReadOnly Property Message As String
    Get
      ' Example: MethodName "CalcOvertime" and ExceptionMessage "Divide by zero" give
      ' "CalcOvertime: Divide by zero". VB's & treats a Nothing part as an empty string.
      Return MethodName & ": " & ExceptionMessage
    End Get
  End Property

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00274"
    End Get
  End Property
End Class

''' <summary>
''' This class and the ones below, up to InvalidSalaryAdvanceRequestDateException, take no arguments
''' and add no keywords. Only their ErrorNo tells them apart.
''' </summary>
Public Class TransactionInClosedMonthException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00122"
    End Get
  End Property

End Class

Public Class TransactionOutsideEmployeeworkInterval
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00133"
    End Get
  End Property
End Class

Public Class CreateVoucherForClosedMonthException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00314"
    End Get
  End Property
End Class

Public Class CreateVoucherForUnCalculatedMonthException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00315"
    End Get
  End Property
End Class

Public Class TherearenotapprovedrecordsinthisperiodException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00114"
    End Get
  End Property
End Class

Public Class InvalidworkinghoursvalueException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00115"
    End Get
  End Property
End Class

Public Class ThereisAlreadyOvertimeRecordonthisDateException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00116"
    End Get
  End Property
End Class

Public Class NoRecordsToPerformThisOperation
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00293"
    End Get
  End Property
End Class

Public Class UserCantPostOverTimeException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00319"
    End Get
  End Property
End Class

Public Class PostingAttendanceSheetInFutureMonthAllowedOnlyForTerminatedEmployeesException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00328"
    End Get
  End Property
End Class

Public Class InvalidSalaryAdvanceRequestDateException
  Inherits Raldano.Core.ExceptionsBase

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00312"
    End Get
  End Property
End Class

Public Class MultipeOpenedTKRecordsException
  Inherits Raldano.Core.ExceptionsBase

  ''' <summary>
  ''' A public field rather than a property. It also becomes the only keyword.
  ''' </summary>
  Public ParameterName As String
  Sub New(ParameterName As String)
    Me.ParameterName = ParameterName
    ExceptionKeyWords.Add(New ExceptionKeyWord(ParameterName, False))
  End Sub

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00265"
    End Get
  End Property
End Class

Public Class OffDaysCanNotBeTheSameException
  Inherits Raldano.Core.ExceptionsBase
  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00043"
    End Get
  End Property
End Class

''' <summary>
''' Carries no keyword and uses I00129, unlike EmployeeNotEntitledForTicketException below, which
''' uses I00311 and adds the employee number.
''' </summary>
Public Class EmployeeIsNotEntitledForTicketsException
  Inherits Raldano.Core.ExceptionsBase
  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00129"
    End Get
  End Property
End Class

Public Class EmployeeNotEntitledForTicketException
  Inherits Raldano.Core.ExceptionsBase

  ''' <summary>
  ''' Declared without As, so EmployeeNumber is an Object property that holds the string the
  ''' constructor passes in.
  ''' </summary>
  Public Property EmployeeNumber

  Sub New(EmployeeNumber As String)
    Me.EmployeeNumber = EmployeeNumber
    Me.ExceptionKeyWords.Add(New ExceptionKeyWord(EmployeeNumber, False))
  End Sub

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00311"
    End Get
  End Property
End Class

Public Class MulipleEmployeesWithSameTKNumberException
  Inherits Raldano.Core.ExceptionsBase

  ''' <summary>
  ''' Also declared without As, so it is an Object property holding the string passed in.
  ''' </summary>
  Public Property TKNumber
  Sub New(TKNumber As String)
    Me.TKNumber = TKNumber
    ExceptionKeyWords.Add(New ExceptionKeyWord(TKNumber, False))
  End Sub

  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00268"
    End Get
  End Property
End Class

Public Class TheirIsNoTicketCostForThisTicketClassAndTicketSector
  Inherits Raldano.Core.ExceptionsBase
  Public Property TicketClass As String
  Public Property TicketSector As String
  ''' <summary>
  ''' Both ticket class and ticket sector become keywords, class first, and both stay readable
  ''' through the properties.
  ''' </summary>
  Sub New(TicketClass As String, TicketSector As String)
    Me.TicketClass = TicketClass
    Me.TicketSector = TicketSector
    ExceptionKeyWords.Add(New ExceptionKeyWord(TicketClass, False))
    ExceptionKeyWords.Add(New ExceptionKeyWord(TicketSector, False))
  End Sub
  Public Overrides ReadOnly Property ErrorNo As String
    Get
      Return "I00197"
    End Get
  End Property
End Class
End Namespace
