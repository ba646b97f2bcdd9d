Imports System.IO

''' <summary>
''' A new SQLite database file for each test, on the SQLite stand-in (stubs/SQLite, named in
''' App.config); the stand-in gives the file its model's schema on first use.
''' </summary>
Friend Module TestDatabase

    ''' <summary>
    ''' An entity connection string for the model's embedded metadata (e.g. "BayanModel") over a
    ''' database file that doesn't exist yet.
    ''' </summary>
    Function NewConnectionString(Model As String) As String
        Dim DataFile As String = Path.Combine(Path.GetTempPath(), "raldano-prst-" & Guid.NewGuid().ToString("N") & ".db")
        Return "metadata=res://*/" & Model & ".csdl|res://*/" & Model & ".ssdl|res://*/" & Model & ".msl;" &
               "provider=System.Data.SQLite.EF6;provider connection string='data source=" & DataFile & "'"
    End Function

End Module
