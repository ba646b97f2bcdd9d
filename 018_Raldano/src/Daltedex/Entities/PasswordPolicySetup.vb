' Holds a cluster's password rules: optional limits on lifetime, length, retries and history
' count, and flags for required character kinds, difference from the login name and case
' sensitivity.
Namespace Daltedex.Entities

Public Class PasswordPolicySetup

    Public Property ClusterCode As String
    ''' <summary>
    ''' The limits are nullable Integers that are Nothing when not given, while every flag starts
    ''' False.
    ''' </summary>
    Public Property PasswordLifeTime As Nullable(Of Integer)
    Public Property MinimumPasswordLength As Nullable(Of Integer)
    Public Property PasswordMaximumRetries As Nullable(Of Integer)
    Public Property PasswordHistoryMaximumCount As Nullable(Of Integer)
    Public Property PasswordMustContainLetter As Boolean = False
    Public Property PasswordMustContainCapitalLetter As Boolean = False
    Public Property PasswordMustContainNumber As Boolean = False
    Public Property PasswordMustContainSpecialCharacter As Boolean = False
    Public Property PasswordMustNotBeSameAsLoginName As Boolean = False
    Public Property PasswordCaseSensitive As Boolean = False

    Public Overridable Property Cluster As Cluster

End Class

End Namespace
