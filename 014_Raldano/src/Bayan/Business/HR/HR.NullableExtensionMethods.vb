' Compares nullable value types for equality, counting two empty values as equal and an empty
' value as unequal to any value, using shared functions nested in the HR business class.
Option Strict On

Imports System.Data.Entity
Imports Raldano.Bayan.Base
Imports Raldano.Bayan.Entities
Imports Raldano.Bayan.Entities.Extensions
Imports System.Transactions
Imports Raldano.Bayan.Interfaces.HR
Imports Raldano.Bayan.Entities.Extensions.Views.HR
Imports Raldano.Bayan.Entities.Extensions.WFRequests
Imports Raldano.Bayan.Entities.Extensions.Views.HR.EmployeeProfile
Imports Raldano.Bayan.Entities.Extensions.Views.HR.Transactions

Namespace Bayan.Business.HR

    Partial Public Class HR
        Inherits BusinessManagerBase
        Implements IHR


        Public NotInheritable Class NullableExtensionMethods
            Public Shared Function IsEqualTo(Of T As {Structure, IEquatable(Of T)})(ByVal first As T?, ByVal second As T?) As Boolean
                ' Exactly one side empty gives False, so Nothing against 5 is unequal.
                If (first.HasValue <> second.HasValue) Then Return False
                ' Both sides empty at this point, so they count as equal.
                If Not first.HasValue Then Return True
                Return first.Value.Equals(second.Value)
            End Function
            Public Shared Function IsEqualTo(Of T As {Structure, IEquatable(Of T)})(ByVal first As T?, ByVal second As T) As Boolean
                ' An empty first never matches a plain value, even its default, so Nothing against
                ' 0 gives False.
                Return If(first.HasValue, first.Value.Equals(second), False)
            End Function
        End Class

    End Class

End Namespace
