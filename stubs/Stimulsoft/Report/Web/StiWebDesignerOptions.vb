' Stand-in for the Stimulsoft report engine (a renderer that isn't served here).
' StiWebDesignerOptions holds the web designer's options, application-wide, in the groups the
' site sets. The plain designer shows no main menu, toolbar or dictionary panel, so those options
' are only kept; Appearance.ShowSaveFileDialog decides whether Save asks for a file name.
Namespace Stimulsoft.Report.Web

    Public NotInheritable Class StiWebDesignerOptions

        Private Sub New()
        End Sub

        Public Shared Property SendSavedReportToClient As Boolean

        Public NotInheritable Class MainMenu
            Private Sub New()
            End Sub
            Public Shared Property ShowNew As Boolean = True
            Public Shared Property ShowOpenReport As Boolean = True
            Public Shared Property ShowOpenReportFromGoogleDocs As Boolean = True
            Public Shared Property ShowSaveAs As Boolean = True
            Public Shared Property ShowSaveAsToGoogleDocs As Boolean = True
            Public Shared Property ShowClose As Boolean = True
            Public Shared Property ShowExitButton As Boolean = True
        End Class

        Public NotInheritable Class Dictionary
            Private Sub New()
            End Sub
            Public Shared Property AllowModifyDataSources As Boolean = True
            Public Shared Property AllowModifyConnections As Boolean = True
            Public Shared Property ShowActionsMenu As Boolean = True
            Public Shared Property ShowTestConnectionButton As Boolean = True
        End Class

        Public NotInheritable Class Toolbar
            Private Sub New()
            End Sub
            Public Shared Property ShowAboutButton As Boolean = True
            Public Shared Property ShowCodeTab As Boolean = True
            Public Shared Property ShowSelectLanguage As Boolean = True
        End Class

        Public NotInheritable Class Appearance
            Private Sub New()
            End Sub
            Public Shared Property ShowSaveFileDialog As Boolean
            Public Shared Property ShowFormsHelp As Boolean = True
        End Class

    End Class

End Namespace
