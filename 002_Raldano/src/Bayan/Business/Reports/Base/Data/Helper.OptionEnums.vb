Imports System.Runtime.CompilerServices

Namespace Bayan.Business.Reports

''' <summary>The employees option SetDefaultOptionsValue checks by default (option key 2).</summary>
Public Enum EmployeeOption
    Employees = 2
End Enum

''' <summary>The sorting option SetDefaultOptionsValue checks by default (option key 23).</summary>
Public Enum EmployeeSort
    EmployeeNumber = 23
End Enum

''' <summary>The print option that colours the conditionally formatted column (print option key 1).</summary>
Public Enum PrintConditionnalFormatColumn
    Yes = 1
End Enum

''' <summary>The statistical voucher references the voucher type selection keeps when statistical voucher types are chosen.</summary>
Public Enum VouchType
    PurchasesRef = 1
    SaleRef = 2
End Enum

Partial Public Module Helper

    ''' <summary>The text an option shows for an enum member: its lexicon text, else its name.</summary>
    <Extension()>
    Public Function GetDescription(Value As [Enum]) As String
        Dim Text = New Lexicon().GetLexiconText(Value.ToString())
        Return If(String.IsNullOrEmpty(Text), Value.ToString(), Text)
    End Function

End Module

End Namespace
