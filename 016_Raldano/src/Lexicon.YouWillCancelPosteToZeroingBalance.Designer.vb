Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    Partial Friend Class Lexicon
        
        Friend Shared ReadOnly Property YouWillCancelPoste_AreYouSure_() As String
            Get
                Return ResourceManager.GetString("YouWillCancelPoste_AreYouSure_", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YouWillOverWriteAllData() As String
            Get
                Return ResourceManager.GetString("YouWillOverWriteAllData", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YouWillOverWriteAllDataFromTKRecords() As String
            Get
                Return ResourceManager.GetString("YouWillOverWriteAllDataFromTKRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YouWillPostAllRecords() As String
            Get
                Return ResourceManager.GetString("YouWillPostAllRecords", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YTD() As String
            Get
                Return ResourceManager.GetString("YTD", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property YTDDeduction() As String
            Get
                Return ResourceManager.GetString("YTDDeduction", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property ZeroingBalance() As String
            Get
                Return ResourceManager.GetString("ZeroingBalance", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
